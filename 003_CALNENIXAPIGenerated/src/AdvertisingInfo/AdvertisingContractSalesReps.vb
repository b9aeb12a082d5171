' A typed collection of advertising contract sales rep items, built on BusinessObjectCollection.
' InitializeClass resolves the concrete list and item types from their interfaces through the
' application's type lookup. InitializeSchema describes how item properties map to
' ADV_CONTRACT_SALES_REP columns and how items relate to customer, contract and order sales rep
' customer lists. The three-argument Fill clears the shared Filter, adds one criterion per key
' column and then runs the base load. The indexer and the Add, AddNew, CreateNew and Remove
' members cast between the base objects and IAdvertisingContractSalesRep, and the shared
' PropertyDescriptors supplies binding metadata for the item type.
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Imports CALNENIX.API.Core

Imports CALNENIX.API.AdvertisingInfo


Namespace AdvertisingInfo
''' <summary>
''' Marked Serializable, which is why the constructor taking SerializationInfo and StreamingContext
''' is provided; the binding attributes expose the collection to list data binding.
''' </summary>
<Global.System.Serializable(), _
 ListBindable(True), Bindable(True), _
 Description("A collection of Advertising Contract Sales Rep objects")>
Public Class AdvertisingContractSalesReps
  Inherits BusinessObjectCollection
  Implements IAdvertisingContractSalesReps

#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Passes the organization and organization unit ids unchanged to the base constructor; no
  ''' validation happens here.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  ''' <summary>
  ''' Builds the collection under a name with a parent business object; the base class receives both
  ''' values as given.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
  ''' <summary>
  ''' Deserialization constructor; all state restoration is left to the base class.
  ''' </summary>
  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region " Class Initialize "
  ''' <summary>
  ''' Keeps any non-empty Name already set and only falls back to the class name when Name is empty,
  ''' so a name given to a constructor is not overwritten.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Me.Name.Length = 0 Then Name = "AdvertisingContractSalesReps"
    Me.CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
    Me._ListInterface = GetType(IAdvertisingContractSalesReps)
    ' The list type is looked up at run time from the interface, so the concrete type used for the
    ' list may differ from this class.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(IAdvertisingContractSalesRep)
    ' The item type is resolved the same way; PropertyDescriptors below uses the same lookup for
    ' the same interface.
    Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub
#End Region

#Region " IList Implementation "
  ''' <summary>
  ''' Out-of-range indexes return Nothing instead of throwing; with three items, indexes 0 to 2
  ''' return items while -1 or 3 return Nothing. Callers must check for Nothing before use.
  ''' </summary>
  <Browsable(False)> _
  Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingContractSalesRep _
     Implements IAdvertisingContractSalesReps.Item
    Get
      'Returns the Item at the specified index
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), IAdvertisingContractSalesRep)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads rows matching all three key values. Filter.Reset runs first so criteria from an earlier
  ''' fill do not accumulate. Each Long is added as text via CStr, and zero is sent as "0" rather
  ''' than being skipped.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal AdvertisingContractSalesRepCustomerId As Long, _
   ByVal ContractId As Long, ByVal OrderSalesRepCustomerId As Long) _
   Implements IAdvertisingContractSalesReps.Fill
    Filter.Reset()
    Filter.Add("AdvertisingContractSalesRepCustomerId", CStr(AdvertisingContractSalesRepCustomerId))
    Filter.Add("ContractId", CStr(ContractId))
    Filter.Add("OrderSalesRepCustomerId", CStr(OrderSalesRepCustomerId))
    ' The parameterless base Fill performs the load using the Filter just built.
    Fill()
  End Sub

  ''' <summary>
  ''' After the base Add, the result is Count - 1, the last index. For example, adding to a
  ''' collection that held two items returns 2.
  ''' </summary>
  Public Function Add(ByVal Item As IAdvertisingContractSalesRep) As Integer _
     Implements IAdvertisingContractSalesReps.Add
      'Adds an advertising sales rep to this collection.
      MyBase.Add(Item)
      Return Count - 1
  End Function

  ''' <summary>
  ''' Returns the base AddNew result cast to the item interface; the cast throws if the base object
  ''' does not implement it.
  ''' </summary>
  Public Overloads Function AddNew() As IAdvertisingContractSalesRep Implements IAdvertisingContractSalesReps.AddNew
    Return CType(MyBase.AddNew(), IAdvertisingContractSalesRep)
  End Function

  ''' <summary>
  ''' Creates an object through BaseCreateNew and sets IsNewObjectFlag to True before returning it.
  ''' The CType cast fails with an InvalidCastException if the created object does not implement
  ''' IAdvertisingContractSalesRep.
  ''' </summary>
  Public Overloads Function CreateNew() As IAdvertisingContractSalesRep Implements IAdvertisingContractSalesReps.CreateNew
    Dim objNew As IBusinessObject = MyBase.BaseCreateNew()
    objNew.IsNewObjectFlag = True
    Return CType(objNew, IAdvertisingContractSalesRep)
  End Function

  ''' <summary>
  ''' Delegates removal to the base collection with the item as given.
  ''' </summary>
  Public Sub Remove(ByVal Item As IAdvertisingContractSalesRep) Implements IAdvertisingContractSalesReps.Remove
    MyBase.Remove(Item)
  End Sub
#End Region

#Region " Schema "
  ''' <summary>
  ''' Builds a single schema named after the list interface's full name and registers it in Schemas
  ''' at the end. KeyPosition values 1, 2 and 3 mark AdvertisingContractSalesRepCustomerId,
  ''' ContractId and OrderSalesRepCustomerId as the composite key. These are the same three columns
  ''' the three-argument Fill filters on.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    '*** Generated Source - Do not manually modify ***
    Dim objPropInfo As ListPropertyInfo

    Dim objSchema As ISchema = New Schema()
    objSchema.Name = Me._ListInterface.FullName
    objSchema.ItemCaption = "Advertising Contract Sales Rep"
    objSchema.TableName = "ADV_CONTRACT_SALES_REP"
    objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim numAdvertisingContractSalesRepCustomerId = New LongValuePropertyInfo
    With numAdvertisingContractSalesRepCustomerId
      .Name = "AdvertisingContractSalesRepCustomerId"
      .ColumnName = "ADV_CONTRACT_SALES_REP_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Advertising Contract Sales Rep Id"
      .Description = "This value property displays the Advertising Contract Sales Rep ID."
      .IsValueType = True
      ' The id is flagged both as auto-numbered and as generated up front, and it is the first key
      ' column.
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0L
      ' Numeric ids here accept 0 through 999999999999, twelve nines; the same bounds repeat for
      ' ContractId and OrderSalesRepCustomerId.
      .MaxValue = 999999999999L
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    objSchema.Add(numAdvertisingContractSalesRepCustomerId)


    Dim strOrganizationId = New StringValuePropertyInfo
    With strOrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization Id"
      .Description = "This value property displays the Organization ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      ' Organization ids are limited to 8 characters and carry an uppercase capitalization rule;
      ' the organization unit id below follows the same rules.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    objSchema.Add(strOrganizationId)


    Dim strOrganizationUnitId = New StringValuePropertyInfo
    With strOrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Organization Unit ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    objSchema.Add(strOrganizationUnitId)


    Dim numContractId = New LongValuePropertyInfo
    With numContractId
      .Name = "ContractId"
      .ColumnName = "CONTRACT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Contract Id"
      .Description = "This value property displays the Contract ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MinValue = 0L
      .MaxValue = 999999999999L
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    objSchema.Add(numContractId)


    Dim numOrderSalesRepCustomerId = New LongValuePropertyInfo
    With numOrderSalesRepCustomerId
      .Name = "OrderSalesRepCustomerId"
      .ColumnName = "ORD_SALES_REP_CUSTOMER_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Order Sales Rep Customer Id"
      .Description = "This value property displays the Order Sales Rep Customer ID."
      .IsValueType = True
      .IsRequired = True
      ' Required and read-only on update, so this key value is set when the row is created and not
      ' changed afterward.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 3
      .MinValue = 0L
      .MaxValue = 999999999999L
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    objSchema.Add(numOrderSalesRepCustomerId)


    Dim strSalesRepMasterCustomerId = New StringValuePropertyInfo
    With strSalesRepMasterCustomerId
      .Name = "SalesRepMasterCustomerId"
      .ColumnName = "SALES_REP_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sales Rep Master Customer Id"
      .Description = "This value property displays the Sales Rep Master Customer ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' The maximum length is read from ApplicationRuntimeParameters rather than fixed. The value
      ' is configured for left padding with "0" and an empty prefix, so short ids are set to be
      ' filled out with leading zeros toward that length.
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    objSchema.Add(strSalesRepMasterCustomerId)


    Dim intSalesRepSubCustomerId = New IntegerValuePropertyInfo
    With intSalesRepSubCustomerId
      .Name = "SalesRepSubCustomerId"
      .ColumnName = "SALES_REP_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sales Rep Sub Customer Id"
      .Description = "This value property displays the Sales Rep Sub Customer ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' The sub customer id defaults to 0 and is bounded to 0 through 999. It is read-only on
      ' update, like the master customer id it pairs with.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    objSchema.Add(intSalesRepSubCustomerId)


    Dim datBeginDate = New DateValuePropertyInfo
    With datBeginDate
      .Name = "BeginDate"
      .ColumnName = "BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Begin Date"
      .Description = "This value property displays the Begin Date."
      .IsValueType = True
      .IsRequired = True
      ' ServerDateTime is read once, when this schema is built, and that single value is stored as
      ' the BeginDate default.
      .DefaultValue = [Global].App.ServerDateTime
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(datBeginDate)


    ' EndDate has neither IsRequired nor a default, so a sales rep assignment can be left
    ' open-ended.
    Dim datEndDate = New DateValuePropertyInfo
    With datEndDate
      .Name = "EndDate"
      .ColumnName = "END_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "End Date"
      .Description = "This value property displays the End Date"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(datEndDate)


    Dim strComments = New StringValuePropertyInfo
    With strComments
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Comments"
      .Description = "This value property displays any Comments."
      .IsValueType = True
      .MaxLength = 255
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "COMMENTS_MEDIUM"
    End With
    objSchema.Add(strComments)


    ' The audit fields follow a pattern: AddedBy is required, while AddedOn, ChangedBy and
    ' ChangedOn are not. Both user ids are limited to 20 characters and uppercased.
    Dim strAddedBy = New StringValuePropertyInfo
    With strAddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    objSchema.Add(strAddedBy)


    Dim datAddedOn = New DateValuePropertyInfo
    With datAddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added On"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(datAddedOn)


    Dim strChangedBy = New StringValuePropertyInfo
    With strChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    objSchema.Add(strChangedBy)


    Dim datChangedOn = New DateValuePropertyInfo
    With datChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(datChangedOn)


    Dim numConcurrencyId = New LongValuePropertyInfo
    With numConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      ' Unlike the id columns, the concurrency id range is symmetric and admits negatives, from
      ' -999999999999 to 999999999999.
      .MinValue = -999999999999L
      .MaxValue = 999999999999L
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    objSchema.Add(numConcurrencyId)


    ' Links each item to at most one customer by matching SalesRepMasterCustomerId to
    ' MasterCustomerId and SalesRepSubCustomerId to SubCustomerId. TargetToSource propagation is
    ' set on both pairs.
    objPropInfo = New ListPropertyInfo
    With objPropInfo
      .Name = "SalesRepCustomerInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "SalesRepCustomerInfo"
      .Description = "The list property displays Customer information for the SalesRep."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("SalesRepMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.TargetToSource))
      .Relationship.Add(New RelationshipPair("SalesRepSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.TargetToSource))
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(objPropInfo)


    ' Links to at most one advertising contract by ContractId. Propagation is None, so this
    ' relationship is not set to copy values in either direction.
    objPropInfo = New ListPropertyInfo
    With objPropInfo
      .Name = "AdvertisingContract"
      .Type = GetType(IAdvertisingContract)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "Advertising Contract"
      .Description = "The list property displays Advertising Contract information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IAdvertisingContracts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("ContractId", "ContractId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(objPropInfo)


    ' Matches order sales rep customers on organization, organization unit, master customer id and
    ' sub customer id, with no value propagation. Unlike the other two relationships, Type is the
    ' collection interface and MaxOccurs is 0.
    objPropInfo = New ListPropertyInfo
    With objPropInfo
      .Name = "OrderSalesRepCustomer"
      .Type = GetType(CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
      .PropertyType = PropertyTypeEnum.List
      .Caption = ""
      .Description = "The list property displays Order Sales Rep Customer."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("SalesRepMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("SalesRepSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(objPropInfo)


    ' No ColumnName is set, so this property is not mapped to a table column; its description
    ' calls it transient.
    Dim strSalesRepName = New StringValuePropertyInfo
    With strSalesRepName
      .Name = "SalesRepName"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sales Rep Name"
      .Description = "The transient property displays name of the Sales Rep customer."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(strSalesRepName)

    ' The schema is only added to Schemas after every property has been appended.
    Me.Schemas.Add(objSchema)
  End Sub
#End Region

#Region " Bindable Property Descriptors "
  ''' <summary>
  ''' Returns binding descriptors for the item type without needing an instance. It looks for a
  ''' public static PropertyDescriptors method, including inherited ones through FlattenHierarchy,
  ''' and invokes it with no target and no arguments. When no such method exists, it falls back to
  ''' reflection through TypeDescriptor.GetProperties.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim objItemType As Type
    objItemType = [Global].App.GetAPITypeForInterface(GetType(IAdvertisingContractSalesRep))
    Dim objMI As System.Reflection.MethodInfo = objItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
    If objMI Is Nothing Then
      'If the ItemType doesn't implement PropertyDescriptors(), then use
      'the default type descriptor that uses reflection.
      Return TypeDescriptor.GetProperties(objItemType)
    Else
      Return CType(objMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class
End Namespace
