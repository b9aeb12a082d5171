' Holds a list of customer activity text objects and maps them to CUS_ACTIVITY_TEXT.
' InitializeClass fixes the list and item interfaces and the types App resolves for them.
' InitializeSchema declares two properties matching CustomerActivityText's accessors. Typed
' wrappers over the base collection return the item interface, Fill loads the text rows for one
' activity id, and PropertyDescriptors reuses the item type's own descriptor list when it has one.
Imports CALNENIX.API.Core
Imports CALNENIX.Global
Imports Microsoft.VisualBasic
Namespace CustomerInfo
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of CustomerActivityText objects.")>
Public Class CustomerActivityTextList
    Inherits Core.BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerActivityTextList

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Keeps any name already set; only an empty name is replaced with the class name.
        If Name.Length = 0 Then Name = "CustomerActivityTextList"
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(API.CustomerInfo.ICustomerActivityTextList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.CustomerInfo.ICustomerActivityText)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerActivityText Implements API.CustomerInfo.ICustomerActivityTextList.Item
        Get
            ' Indexes outside 0 to Count - 1 return Nothing rather than raising.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerActivityText)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(CustomerActivityId As Long)
        ' Resetting first drops earlier criteria, so Fill(7) loads only rows whose
        ' CustomerActivityId is "7".
        Filter.Reset()
        Filter.Add("CustomerActivityId", CStr(CustomerActivityId))
        Fill()
    End Sub

    Public Function Add(Item As API.CustomerInfo.ICustomerActivityText) As Integer
        MyBase.Add(Item)
        ' Count - 1, the last position, is reported as the new item's index.
        Return Count - 1
    End Function

    Public Function AddNew() As API.CustomerInfo.ICustomerActivityText
        Return MyBase.AddNew()
    End Function

    Public Function CreateNew() As API.CustomerInfo.ICustomerActivityText
        Dim Item As API.Core.IBusinessObject = BaseCreateNew()
        ' Marks the created object as new before returning it.
        Item.IsNewObjectFlag = True
        Return Item
    End Function

    Public Sub Remove(Item As API.CustomerInfo.ICustomerActivityText)
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()

        Dim sch As API.Core.ISchema = New API.Core.Schema()
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Customer Activity Text"
        sch.TableName = "CUS_ACTIVITY_TEXT"
        sch.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        Dim lvpi As API.Core.LongValuePropertyInfo

        lvpi = New API.Core.LongValuePropertyInfo
        With lvpi
            .Name = "CustomerActivityId"
            .ColumnName = "CUS_ACTIVITY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Activity ID"
            .Description = "This value property displays the Activity ID."
            .IsValueType = True
            .IsRequired = True
            ' The activity id is the only key column and is not auto-numbered, so the caller sets
            ' it, and a text row is identified by its activity id alone; it defaults to 0, with a
            ' range of 0 to 999999999999.
            .KeyPosition = 1
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(lvpi)

        Dim spvpi As API.Core.StringValuePropertyInfo

        spvpi = New API.Core.StringValuePropertyInfo
        With spvpi
            .Name = "ActivityText"
            .ColumnName = "ACTIVITY_TEXT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Activity Text"
            .Description = "This value property displays the activity text."
            .IsValueType = True
            ' ActivityText is not required and is limited to 2000 characters.
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        sch.Add(spvpi)

        Me.Schemas.Add(sch)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerActivityText))
        Dim mi As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' PropertyDescriptors is Shared, so Invoke gets Nothing as its target and no
            ' arguments; the fallback above returns the type's properties without the Bindable
            ' filter or ordering.
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
End Namespace
