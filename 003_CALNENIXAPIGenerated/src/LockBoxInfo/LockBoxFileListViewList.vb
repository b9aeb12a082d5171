' Provides a typed collection of lock box file list view items read from the database view
' LCK_FILE_LIST_VW. InitializeClass records the list and item interfaces and maps them to concrete
' API types. InitializeSchema uses those types when it builds the schema. The schema uses
' organization, organization unit and file id as a three-part read-only key, and it links two
' child collections through the same three properties. Fill sets a filter from those keys before
' running the base load. Add, AddNew, CreateNew, Remove and Item cast between the item interface
' and IBusinessObject.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.Enumerations

Namespace LockBoxInfo
    <Serializable, ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of Lock Box File List View objects")> _
    Public Class LockBoxFileListViewList : Inherits BusinessObjectCollection : Implements ILockBoxFileListViewList


#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Runs during base construction to set the names and types the rest of the class depends
        ''' on; a Name passed in through the constructor is kept, and only an empty one gets the
        ''' default.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            If Name.Length = 0 Then Name = "LockBoxFileListViewList"

            CALNENIXNamespace = NamespaceEnum.LockBoxInfo

            _ListInterface = GetType(ILockBoxFileListViewList)
            ' The item and list types are resolved through App from their interfaces, so the
            ' framework can supply registered subtypes without changes to this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ILockBoxFileListView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Returns Nothing instead of throwing for an out-of-range index: with three items, indexes
        ''' 0 to 2 return items, while -1 or 3 return Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(nIndex As Integer) As ILockBoxFileListView
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), ILockBoxFileListView)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Loads the list for one file: Reset clears earlier conditions so repeated calls do not
        ''' stack filters, then the three key values are added and the parameterless Fill runs the
        ''' query.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, FileId As Long) Implements ILockBoxFileListViewList.Fill
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The filter takes text, so the file id is converted with CStr, for example 1234
            ' becomes "1234".
            Filter.Add("FileId", CStr(FileId))
            Fill()

        End Sub


        ''' <summary>
        ''' Returns Count - 1, which is the new item's index when the base Add appends it last; for
        ''' example, adding to a list of four returns 4.
        ''' </summary>
        Public Shadows Function Add(Item As ILockBoxFileListView) As Integer Implements ILockBoxFileListViewList.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function


        Public Shadows Function AddNew() As ILockBoxFileListView Implements ILockBoxFileListViewList.AddNew
            Return CType(MyBase.AddNew, ILockBoxFileListView)
        End Function


        ''' <summary>
        ''' Takes the object from BaseCreateNew and sets IsNewObjectFlag on it before casting it to
        ''' the item interface; AddNew, in contrast, returns the base AddNew result unchanged.
        ''' </summary>
        Public Shadows Function CreateNew() As ILockBoxFileListView Implements ILockBoxFileListViewList.CreateNew
            Dim Item As IBusinessObject
            Item = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True
            Return CType(Item, ILockBoxFileListView)
        End Function


        Public Shadows Sub Remove(Item As ILockBoxFileListView) Implements ILockBoxFileListViewList.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Describes the view's columns and relationships. _ListInterface must already be set by
        ''' InitializeClass, because the schema is named after its full name.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            Dim oPropInfo As PropertyInfo

            oSchema = New Schema

            With oSchema

                .Name = _ListInterface.FullName
                .ItemCaption = "Lock Box File List View"
                .TableName = "LCK_FILE_LIST_VW"
                .DatabaseObjectType = DatabaseObjectTypeEnum.View

                oPropInfo = New StringValuePropertyInfo
                With CType(oPropInfo, StringValuePropertyInfo)
                    .Name = "OrganizationId"
                    .ColumnName = "org_id"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Id"
                    .Description = "Organization Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' KeyPosition numbers the key parts in order: organization id first, then
                    ' organization unit id, then file id.
                    .KeyPosition = 1
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = AccessModifiers.Read_Only
                    .TypeRef = "ORG"
                End With
                .Add(oPropInfo)

                oPropInfo = New StringValuePropertyInfo
                With CType(oPropInfo, StringValuePropertyInfo)
                    .Name = "OrganizationUnitId"
                    .ColumnName = "org_unit_id"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Unit Id"
                    .Description = "Organization Unit Id"
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = AccessModifiers.Read_Only
                    .TypeRef = "ORG"
                End With
                .Add(oPropInfo)

                oPropInfo = New LongValuePropertyInfo
                With CType(oPropInfo, LongValuePropertyInfo)
                    .Name = "FileId"
                    .ColumnName = "file_id"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "File ID"
                    .Description = "File Id"
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 3
                    ' Limits the file id to at most twelve digits either way, from -999999999999
                    ' to 999999999999.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Read_Only
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(oPropInfo)

                oPropInfo = New ListPropertyInfo
                With CType(oPropInfo, ListPropertyInfo)
                    ' Child collection joined to each row on all three key properties; each pair
                    ' maps a property here to the property with the same name on the child.
                    .Name = "LckHoldingMasters"
                    .Type = GetType(ILockBoxHoldingMasters)
                    .PropertyType = PropertyTypeEnum.ChildCollectionReference

                    .Caption = "Lock Box Holding Masters"
                    .Description = "Lock Box Holding Masters"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(ILockBoxHoldingMasters)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateAndValidateOnly))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.UpdateAndValidateOnly))
                    .Relationship.Add(New RelationshipPair("FileId", "FileId", True, ValuePropogationFlags.UpdateAndValidateOnly))

                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Read_Only
                End With
                .Add(oPropInfo)

                ' Second child collection, linked by the same three key pairs as
                ' LckHoldingMasters.
                oPropInfo = New ListPropertyInfo
                With CType(oPropInfo, ListPropertyInfo)
                    .Name = "LockBoxHoldingMasterInfoViewList"
                    .Type = GetType(ILockBoxHoldingMasterInfoViewList)
                    .PropertyType = PropertyTypeEnum.ChildCollectionReference

                    .Caption = "LockBox Holding Master Info View List"
                    .Description = "LockBox Holding Master Info View List"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(ILockBoxHoldingMasterInfoViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateAndValidateOnly))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.UpdateAndValidateOnly))
                    .Relationship.Add(New RelationshipPair("FileId", "FileId", True, ValuePropogationFlags.UpdateAndValidateOnly))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Read_Only
                End With
                .Add(oPropInfo)


            End With
            ' The finished schema is registered with the collection only after all five property
            ' definitions are added.
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' Gets descriptors from the item type: if it declares a public static PropertyDescriptors
        ''' method, that method's ordered result is used; if not, the standard TypeDescriptor set is
        ''' returned.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            Dim itemType As Type
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            Dim mPDC As Reflection.MethodInfo

            itemType = App.GetAPITypeForInterface(GetType(ILockBoxFileListView))

            ' FlattenHierarchy lets a public shared PropertyDescriptors inherited from a base
            ' class also be found.
            mPDC = itemType.GetMethod("PropertyDescriptors",
                        Reflection.BindingFlags.Static Or
                        Reflection.BindingFlags.Public Or
                        Reflection.BindingFlags.FlattenHierarchy)

            If mPDC Is Nothing Then

                'we don't have one for this type - have the framework build one

                pdc = System.ComponentModel.TypeDescriptor.GetProperties(itemType)
                Return pdc

            End If


            ' The target is Nothing because the method is shared, and it takes no arguments.
            pdc = CType(mPDC.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)


            Return pdc

        End Function

#End Region

    End Class

End Namespace
