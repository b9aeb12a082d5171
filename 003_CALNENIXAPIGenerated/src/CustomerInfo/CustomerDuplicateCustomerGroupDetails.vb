' Holds a list of duplicate-customer-group detail items and describes their table mapping in code.
' InitializeClass records the list and item interfaces and resolves their concrete types.
' InitializeSchema then uses the list interface name to build a schema with a three-part key, two
' audit columns and a reference to the matching customer record. Fill narrows loading to one key
' by resetting the shared Filter before calling the base Fill, while typed wrappers cast items
' between the item interface and the base IBusinessObject.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

<Serializable>
  <ComponentModel.Description("A collection of CustomerDuplicateCustomerGroupDetail objects.")>
  <ComponentModel.ListBindable(True)>
  <ComponentModel.Bindable(True)>
  Public Class CustomerDuplicateCustomerGroupDetails
    Inherits BusinessObjectCollection
    Implements ICustomerDuplicateCustomerGroupDetails

#Region "Construction And Attach"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Serialization"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Must run before InitializeSchema, which reads the _ListInterface.FullName set here; an empty
    ''' Name falls back to the class name, while a non-empty Name is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then _
              Name = "CustomerDuplicateCustomerGroupDetails"
      CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(ICustomerDuplicateCustomerGroupDetails)
      ' Each concrete type is resolved only after its interface field is assigned, so these pairs
      ' must stay in this order.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerDuplicateCustomerGroupDetail)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerDuplicateCustomerGroupDetail Implements ICustomerDuplicateCustomerGroupDetails.Item
      Get
        ' Out-of-range indices return Nothing instead of throwing: with three items, index 3 or -1
        ' yields Nothing and index 2 the last item.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerDuplicateCustomerGroupDetail)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal DuplicateCustomerGroupId As Int64, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements ICustomerDuplicateCustomerGroupDetails.Fill
      ' Clearing the shared Filter first stops conditions from an earlier Fill leaking into this
      ' query. The numbers are added as strings, so Fill(42, "A1", 0) filters on "42", "A1" and
      ' "0". The three names match the properties at KeyPosition 1 to 3 in the schema.
      Filter.Reset()
      Filter.Add("DuplicateCustomerGroupId", CStr(DuplicateCustomerGroupId))
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As ICustomerDuplicateCustomerGroupDetail) As Integer Implements ICustomerDuplicateCustomerGroupDetails.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports the last index, which is the new item's position provided the base appended it;
      ' with two items before the call, this returns 2.
      Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As ICustomerDuplicateCustomerGroupDetail Implements ICustomerDuplicateCustomerGroupDetails.AddNew
      Return CType(MyBase.AddNew, ICustomerDuplicateCustomerGroupDetail)
    End Function

    Public Overloads Function CreateNew() As ICustomerDuplicateCustomerGroupDetail Implements ICustomerDuplicateCustomerGroupDetails.CreateNew
      ' Unlike AddNew, this builds the object via BaseCreateNew and marks it as new explicitly
      ' before handing it back.
      Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
      NewObject.IsNewObjectFlag = True
      Return CType(NewObject, ICustomerDuplicateCustomerGroupDetail)
    End Function

    Public Overloads Sub Remove(ByVal Item As ICustomerDuplicateCustomerGroupDetail) Implements ICustomerDuplicateCustomerGroupDetails.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim s As ISchema = New Schema
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Customer Duplicate Customer Group Detail"
      s.TableName = "CUS_DUP_CUST_GROUP_DETAIL"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim pDuplicateCustomerGroupId As New LongValuePropertyInfo
      With pDuplicateCustomerGroupId
        .Name = "DuplicateCustomerGroupId"
        .ColumnName = "DUP_CUST_GROUP_ID"
        .Type = GetType(Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Data
        .Caption = "Group Number"
        .Description = "This value property displays the group number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .DefaultValue = 0
        .MinValue = CLng(0)
        ' Allows 0 to 999999999999, twelve digits, well inside Int64; DefaultValue 0 sits at the
        ' lower bound.
        .MaxValue = CLng(999999999999)
        .AccessModifier = Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"
      End With
      s.Add(pDuplicateCustomerGroupId)

      Dim pMasterCustomerId As New StringValuePropertyInfo
      With pMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Data
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Length comes from the runtime parameter rather than a constant, and the value is
        ' declared upper-case and left-padded with "0" with no prefix.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Protected
        .TypeRef = "CUSTOMER_ID"
      End With
      s.Add(pMasterCustomerId)

      Dim pSubCustomerId As New IntegerValuePropertyInfo
      With pSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Data
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' Sub ID is bounded to 0 to 999, while Fill passes its Integer argument through without a
        ' range check.
        .MinValue = CInt(0)
        .MaxValue = CInt(999)
        .AccessModifier = Enumerations.AccessModifiers.Protected
        .TypeRef = "SUB_SEQUENCE"
      End With
      s.Add(pSubCustomerId)

      Dim pAddedBy As New StringValuePropertyInfo
      With pAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Data
        .Caption = "Added by"
        .Description = "This value property displays the name of the person that created the record."
        .IsValueType = True
        ' AddedBy is required with at most 20 upper-case characters, whereas AddedOn below is not
        ' marked required.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      s.Add(pAddedBy)

      Dim pAddedOn As New DateValuePropertyInfo
      With pAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Data
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      s.Add(pAddedOn)

      ' CustomerRecord has no ColumnName because it is not stored in this table; it refers to at
      ' most one ICustomers item matched on MasterCustomerId and SubCustomerId, with values
      ' propagating parent to child, and MinOccurs 0 permits no match.
      Dim pCustomerRecord As New ListPropertyInfo
      With pCustomerRecord
        .Name = "CustomerRecord"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Corresponding Customer Record"
        .Description = "This list property displays the corresponding customer record."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
        .AccessModifier = Enumerations.AccessModifiers.Protected
      End With
      s.Add(pCustomerRecord)
      ' The schema is registered only after all six properties are added.
      Schemas.Add(s)
    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerDuplicateCustomerGroupDetail))
      ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class of the
      ' item type be found too.
      Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
        ' Without such a method, falls back to the default type descriptors, unfiltered and in the
        ' order TypeDescriptor gives.
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' A Nothing target suits a Shared method, and the empty argument list matches a
        ' parameterless one like CustomerDisclosure.PropertyDescriptors.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class
End Namespace
