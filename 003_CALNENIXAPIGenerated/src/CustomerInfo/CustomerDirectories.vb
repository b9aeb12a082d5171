' Defines the bindable collection of customer directory records and the schema that maps them to
' the CUS_DIRECTORY table. InitializeClass resolves the list and item types through App from their
' interfaces. InitializeSchema reads _ListInterface, which InitializeClass sets, so
' InitializeClass has to run first. Fill narrows loading to one customer by filter. The typed
' Item, Add, AddNew, CreateNew and Remove members wrap the base collection for ICustomerDirectory.
' PropertyDescriptors defers to the item type's own static method when it has one.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace CustomerInfo
''' <summary>
''' A collection of <see cref="CustomerDirectory">CustomerDirectory</see> objects.
''' </summary>
<Serializable()> _
<Bindable(True)> _
<Description("A collection of CustomerDirectory objects.")> _
<ListBindable(True)> _
Public Class CustomerDirectories
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerDirectories

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept, and only an empty name falls back to the class name.
        ' Name must not be Nothing here, because Length is read on it.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerDirectories"
        End If

        Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDirectories)
        ' The list and item types come from App.GetAPITypeForInterface rather than being named
        ' directly, so they follow whatever type that call maps each interface to.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDirectory)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Out-of-range indexes return Nothing rather than throwing. With 3 items, index 3 or -1 gives
    ''' Nothing, while 0 through 2 return the item cast to ICustomerDirectory.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDirectory
        Get
            If (nIndex >= 0) And (nIndex < Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDirectory)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The filter is reset and given the customer and sub-customer criteria, and the parameterless
    ''' Fill then runs with it. CStr turns the integer into text, so 7 is filtered as "7".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 after the base Add, the last position, so adding to a list
    ''' of 2 returns 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDirectory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDirectories.Add
        MyBase.Add(Item)
        Return (Count - 1)
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDirectory Implements CALNENIX.API.CustomerInfo.ICustomerDirectories.AddNew
        ' The cast to BindingList(Of IBusinessObject) reaches the BindingList AddNew, since
        ' calling AddNew on Me would land on this Shadows method again and recurse. The new item
        ' is then cast to ICustomerDirectory.
        Return CType(CType(Me, BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.CustomerInfo.ICustomerDirectory)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDirectory Implements CALNENIX.API.CustomerInfo.ICustomerDirectories.CreateNew
        Dim objBusinessObject As CALNENIX.API.Core.IBusinessObject

        ' BaseCreateNew produces the object, and IsNewObjectFlag is set before it is returned so
        ' the object is marked as new.
        objBusinessObject = MyBase.BaseCreateNew()
        objBusinessObject.IsNewObjectFlag = True

        Return CType(objBusinessObject, CALNENIX.API.CustomerInfo.ICustomerDirectory)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDirectory)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes the table and each column in one Schema, giving each property its name, column,
    ''' type, captions, limits and read-only access. The schema is registered in Schemas once every
    ''' property info has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As CALNENIX.API.Core.ISchema
        Dim objPropInfoAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim objPropInfoChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim objPropInfoConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
        Dim objPropInfoDirectoryDesc As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoMasterCustomerId As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoSubCustomerId As CALNENIX.API.Core.IntegerValuePropertyInfo

        objSchema = New CALNENIX.API.Core.Schema
        ' The schema name is the full name of _ListInterface, which InitializeClass must already
        ' have set or this line fails on Nothing.
        objSchema.Name = Me._ListInterface.FullName
        objSchema.ItemCaption = "Customer Directory"
        objSchema.TableName = "CUS_DIRECTORY"
        objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        objPropInfoMasterCustomerId = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 here and 2 on SubCustomerId make this pair the key, in that order.
            .KeyPosition = 1
            ' The maximum length is read from App.ApplicationRuntimeParameters each time the
            ' schema is built rather than fixed here. The uppercase and leading '0' padding
            ' settings below apply to the same value.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.PaddingStart
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(objPropInfoMasterCustomerId)

        objPropInfoSubCustomerId = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With objPropInfoSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the sub customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = 0
            ' Sub IDs are limited to the range 0 through 999.
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(objPropInfoSubCustomerId)

        objPropInfoDirectoryDesc = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoDirectoryDesc
            .Name = "DirectoryDescription"
            .ColumnName = "DIRECTORY_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Directory Description"
            .Description = "This value property displays the directory description."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "COMMENTS_LONG"
        End With
        objSchema.Add(objPropInfoDirectoryDesc)

        objPropInfoAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is marked required, while ChangedBy below is not.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objPropInfoAddedBy)

        objPropInfoAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With objPropInfoAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objPropInfoAddedOn)

        objPropInfoChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objPropInfoChangedBy)

        objPropInfoChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With objPropInfoChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objPropInfoChangedOn)

        objPropInfoConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
        With objPropInfoConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' Concurrency IDs default to 0 and are bounded by 999999999999, which fits in a Long.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objPropInfoConcurrencyId)

        Me.Schemas.Add(objSchema)
    End Sub

    ''' <summary>
    ''' Asks the item type for its own public static PropertyDescriptors method, and
    ''' FlattenHierarchy lets a static method declared on a base class be found too.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim objMethod As System.Reflection.MethodInfo
        Dim objItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDirectory))

        objMethod = objItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If objMethod Is Nothing Then
            ' Without such a method, the descriptors come straight from TypeDescriptor for the
            ' item type, without the ordering the item's own method applies.
            Return System.ComponentModel.TypeDescriptor.GetProperties(objItemType)
        End If
        ' Invoked with Nothing as the target and no arguments, as a static call.
        Return CType(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
