' Read-only list and item types over the CUSTOMER_DUP_VW database view, whose rows are keyed by a
' master customer id and a sub customer id. The list's InitializeClass resolves the concrete list
' and item types from their interfaces through App.GetAPITypeForInterface, and InitializeSchema
' describes the six view columns the collection maps to item properties. Fill(MasterCustomerId,
' SubCustomerId) replaces the filter with both key values and then runs the parameterless Fill.
' Each item reads its values through Getter by property name, so the names in the schema, the item
' properties and the PropertyDescriptors list must stay identical.
Option Explicit On

Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace CustomerInfo

  ''' <summary>
  ''' The ListBindable and Bindable attributes from System.ComponentModel let data-binding designers
  ''' and controls treat this collection as a bindable list.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("A collection of Customer Duplicate View objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
  Public Class CustomerDuplicateViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateViewList

    Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A Name given here survives InitializeClass, which only sets a default name when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, the signature the .NET formatter calls to rebuild the list from
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The interfaces are assigned before their concrete types because each
    ''' App.GetAPITypeForInterface call reads the interface set just above it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "CustomerDuplicateViewList"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the base Item so callers get the typed interface. An index outside 0 to Count - 1
    ''' returns Nothing instead of raising an error; with three items, both -1 and 3 give Nothing.
    ''' The non-short-circuit And is harmless here because both comparisons are always safe to
    ''' evaluate.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateView
      Get
        If ((nIndex >= 0) And (nIndex < Items.Count)) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDuplicateView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Reset runs first so conditions from an earlier Fill do not combine with the new key. The
    ''' filter names match the schema property names, and the integer key is passed as text, so a
    ''' SubCustomerId of 0 becomes "0".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
      Me.Filter.Reset()
      Me.Filter.Add("MasterCustomerId", MasterCustomerId)
      Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1, which is the new item's index when the base Add appends at the end. After
    ''' adding to a list of two items, it returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateView) As Integer
      MyBase.Add(Item)
      Return (Me.Count - 1)
    End Function

    ''' <summary>
    ''' Narrows the base AddNew result to the item interface, so the cast fails at run time if the
    ''' base collection creates an object that does not implement it.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateView
      Return CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerDuplicateView)
    End Function

    ''' <summary>
    ''' Marks the created object as new before handing it back. The return relies on an implicit
    ''' narrowing from IBusinessObject to the item interface, which compiles only because Option
    ''' Strict is not on.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateView
      Dim NewItem As CALNENIX.API.Core.IBusinessObject
      NewItem = MyBase.BaseCreateNew
      NewItem.IsNewObjectFlag = True
      Return NewItem
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateView)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the column mapping for the view. KeyPosition 1 and 2 make MasterCustomerId plus
    ''' SubCustomerId the composite key, the same pair Fill filters on. Every property is
    ''' PublicReadOnly, matching the ReadOnly properties on the item class.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema
      Schema = New CALNENIX.API.Core.Schema
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Customer Duplicate View"
      Schema.TableName = "CUSTOMER_DUP_VW"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      Dim pMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
      With pMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' The maximum length comes from the runtime customer id length rather than a constant, and
        ' the value is uppercased and set to be padded on the left with the character '0'.
        .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(pMasterCustomerId)
      Dim pSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
      With pSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(pSubCustomerId)
      Dim pOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
      With pOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(pOrganizationId)
      Dim pOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
      With pOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(pOrganizationUnitId)
      Dim pLastFirstName As New CALNENIX.API.Core.StringValuePropertyInfo
      With pLastFirstName
        .Name = "LastFirstName"
        .ColumnName = "LAST_FIRST_NAME"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Last First Name"
        .Description = "Last First Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "FULL_NAME"
      End With
      Schema.Add(pLastFirstName)
      Dim pRecordType As New CALNENIX.API.Core.StringValuePropertyInfo
      With pRecordType
        .Name = "RecordType"
        .ColumnName = "RECORD_TYPE"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataStoragePersistent
        .Caption = "Record Type"
        .Description = "Record Type"
        .IsValueType = True
        .IsRequired = True
        ' RecordType is required and limited to a single character.
        .MaxLength = 1
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicReadOnly
        .TypeRef = "char"
      End With
      Schema.Add(pRecordType)
      ' The schema is registered only after all six properties have been added to it.
      Me.Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Finds a public static PropertyDescriptors method on the resolved item type and invokes it
    ''' with no target and no arguments, such as the one on CustomerDuplicateView. FlattenHierarchy
    ''' lets an inherited static method match. When no method is found, it falls back to
    ''' TypeDescriptor.GetProperties on that type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim APIInterface As System.Type
      Dim APIType As System.Type
      Dim pi As System.Reflection.MethodInfo

      APIInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateView)
      APIType = App.GetAPITypeForInterface(APIInterface)
      pi = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
      With pi
        If (pi Is Nothing) Then
          Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
          Return CType(pi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
      End With
    End Function

  End Class

  ' ===============================================================================================
  <Serializable(), System.ComponentModel.Description("Customer Duplicate View")>
  Public Class CustomerDuplicateView
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView

    Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base object which collection type holds this item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(CustomerDuplicateViewList)
      End Get
    End Property

    ''' <summary>
    ''' Getter looks the value up by name, so this string must equal the schema property Name
    ''' exactly.
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId As System.String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.SubCustomerId
      Get
        ' Getter's result is converted to Int32 implicitly, a conversion that is allowed because
        ' Option Strict is not on.
        Return Getter("SubCustomerId")
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId As System.String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId As System.String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
    End Property

    Public Overridable ReadOnly Property LastFirstName As System.String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.LastFirstName
      Get
        Return Getter("LastFirstName")
      End Get
    End Property

    Public Overridable ReadOnly Property RecordType As System.String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateView.RecordType
      Get
        Return Getter("RecordType")
      End Get
    End Property

    ''' <summary>
    ''' Dim Properties(5) gives six slots, indexed 0 to 5, one for each view column. The descriptors
    ''' are fetched with a Bindable(True) attribute array. PropertyDescriptorCollection.Sort then
    ''' returns a copy that lists the named properties first in this array's order, followed by any
    ''' others in default order, so bound grids show the key columns first.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Properties(5) As System.String
      Dim Attributes(0) As System.Attribute
      Properties(0) = "MasterCustomerId"
      Properties(1) = "SubCustomerId"
      Properties(2) = "OrganizationId"
      Properties(3) = "OrganizationUnitId"
      Properties(4) = "LastFirstName"
      Properties(5) = "RecordType"
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      Dim Descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateView)), Attributes)
      Return Descriptors.Sort(Properties)
    End Function

  End Class

End Namespace
