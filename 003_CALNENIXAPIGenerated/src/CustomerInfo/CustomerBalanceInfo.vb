' Describes, loads and exposes customer balance records kept in the CUS_BALANCE_INFO table: one
' record per master customer, sub customer, organization and organization unit, each holding
' several balance amounts and two dates. CustomerBalanceInfoList sets its names, resolves its
' concrete list and item types from the ICustomerBalanceInfoList and ICustomerBalanceInfo
' interfaces through App, and registers a schema that lists each property with its column, key
' position and limits. Its keyed Fill writes the four key values into the shared Filter and then
' runs the base parameterless Fill. CustomerBalanceInfo exposes each schema property as a typed
' member that reads and writes through the base Getter and Setter by property name, so those names
' must match the schema. Both classes offer a static PropertyDescriptors, and the list's version
' defers to the item type's.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

'Customer Balance Info Collection
<Serializable(), Bindable(True), ComponentModel.Description("A collection of Customer Balance Info objects"), ComponentModel.ListBindable(True)>
Public Class CustomerBalanceInfoList
   Inherits BusinessObjectCollection
   Implements ICustomerBalanceInfoList

   Public Sub New()
   End Sub

   ''' <summary>
   ''' Hands the organization and organization unit scope to the base collection.
   ''' </summary>
   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub

   ''' <summary>
   ''' .NET deserialization looks for this constructor signature on types that use custom
   ''' serialization; all stored state is handed to the base.
   ''' </summary>
   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
   End Sub

   ''' <summary>
   '''   Initialize the class
   ''' </summary>
   ''' <remarks></remarks>
   Protected Overrides Sub InitializeClass()

      'Name, CollectionName
      If Name.Length = 0 Then
         ' Only an empty name is replaced, so a non-empty name set earlier is kept.
         Name = "CustomerBalanceInfoList"
      End If

      'Base Info Collection, CollectionOf
      CALNENIXNamespace = NamespaceEnum.CustomerInfo
      ' InitializeSchema reads _ListInterface.FullName for the schema name, so this field must be
      ' set before the schema is built.
      _ListInterface  = GetType(ICustomerBalanceInfoList)
      ' Concrete types come from App's interface mapping rather than being hard-coded, so they are
      ' whatever App returns for these interfaces at run time.
      _ListType       = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface  = GetType(ICustomerBalanceInfo)
      _ItemType       = App.GetAPITypeForInterface(_ItemInterface)

   End Sub

   ''' <summary>
   '''   Returns Customer Balance Info item at the specified index
   ''' </summary>
   ''' <remarks></remarks>
   Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerBalanceInfo Implements ICustomerBalanceInfoList.Item
      Get
         ' An out-of-range index returns Nothing instead of throwing: with three items, 0 to 2
         ' return items, while 3 or -1 return Nothing. VB's And evaluates both comparisons, which
         ' is harmless here.
         If (nIndex >= 0 And nIndex < Items.Count) Then
            Return CType(MyBase.Item(nIndex), ICustomerBalanceInfo)
         Else
            Return Nothing
         End If
      End Get
   End Property

   ''' <summary>
   '''   Fills the collection with the balance info records for a specific customer
   ''' </summary>
   ''' <remarks></remarks>
   Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String) Implements ICustomerBalanceInfoList.Fill
      ' Reset comes before the Add calls so the criteria are rebuilt on each call. The filter keys
      ' are schema property names, not column names.
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      ' Filter values are strings, so the integer is converted first, e.g. 5 becomes "5" and -12
      ' becomes "-12".
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      ' The parameterless Fill takes the criteria only through the shared Filter state set just
      ' above, so the order of these steps matters.
      Fill()
   End Sub

   ''' <summary>
   '''   Adds the specified Customer Balance Info object to the list
   ''' </summary>
   ''' <remarks></remarks>
   Public Function Add(ByVal Item As ICustomerBalanceInfo) As Integer Implements ICustomerBalanceInfoList.Add
      ' The returned index is Count - 1 after the add, e.g. 2 when the list held two items before.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
   End Function

   ''' <summary>
   '''   Adds a new Customer Balance Info object to the list
   ''' </summary>
   ''' <remarks></remarks>
   Public Shadows Function AddNew() As ICustomerBalanceInfo Implements ICustomerBalanceInfoList.AddNew
      ' Shadows hides the base AddNew so callers get the typed interface; the base does the
      ' creating and adding.
      Return CType(MyBase.AddNew, ICustomerBalanceInfo)
   End Function

   ''' <summary>
   '''   Creates a new Customer Balance Info object but does not add it to the list
   ''' </summary>
   ''' <remarks></remarks>
   Public Function CreateNew() As ICustomerBalanceInfo Implements ICustomerBalanceInfoList.CreateNew
      ' Unlike AddNew, the object is not placed in the list; a caller who wants to keep it passes
      ' it to Add.
      Dim NewObject As IBusinessObject = BaseCreateNew()
      ' The object is marked as new before it is returned.
      NewObject.IsNewObjectFlag = True
      Return CType(NewObject, ICustomerBalanceInfo)
   End Function

   ''' <summary>
   '''   Removes the specified Customer Balance Info object from the list
   ''' </summary>
   ''' <remarks></remarks>
   Public Overloads Sub Remove(ByVal Item As ICustomerBalanceInfo) Implements ICustomerBalanceInfoList.Remove
      ' The typed item is cast back to IBusinessObject for the base Remove.
      MyBase.Remove(CType(Item, IBusinessObject))
   End Sub

   ''' <summary>
   '''   Initialize instance of business object schema
   ''' </summary>
   ''' <remarks></remarks>
   Protected Overrides Sub InitializeSchema()

      'Create the schema
      Dim Schema As ISchema = New Schema
      ' Each property info below is built and then added to the schema in order. That order
      ' matches the one PropertyDescriptors uses further down.
      With Schema

         'Name
         .Name = _ListInterface.FullName

         'Item Caption
         .ItemCaption = "Customer Balance Info"

         'Table name and DB Object Type (used by code generation)
         .TableName = "CUS_BALANCE_INFO"
         .DatabaseObjectType = DatabaseObjectTypeEnum.Table

         '==========================================================
         '   PROPERTIES
         '    Objects that represent the 'properties' of the
         '    business object are created here, and then added
         '    to the property info object of the schema object
         '==========================================================
         'PropertyName
         Dim MasterCustomerIdProperty As New StringValuePropertyInfo()
         ' This is part 1 of a four-part key: MasterCustomerId, SubCustomerId, OrganizationId and
         ' OrganizationUnitId. These are the same four values the keyed Fill filters on.
         With MasterCustomerIdProperty
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            ' The length limit comes from a runtime parameter rather than a constant, so it can
            ' differ between installations.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Together with the uppercase rule, this describes values padded on the left with '0'
            ' up to MaxLength. For example, with a length of 8, "abc12" is described as
            ' "000ABC12".
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
         End With
         'Add to schema
         Schema.Add(MasterCustomerIdProperty)

         'PropertyName
         Dim SubCustomerIdProperty As New IntegerValuePropertyInfo()
         With SubCustomerIdProperty
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Sub customer ids are limited to -999 through 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
         End With
         'Add to schema
         Schema.Add(SubCustomerIdProperty)

         'PropertyName
         Dim OrganizationIdProperty As New StringValuePropertyInfo()
         With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            ' This is key part 3 but, unlike the two customer key parts, it is not marked as
            ' required.
            .KeyPosition = 3
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
         End With
         'Add to schema
         Schema.Add(OrganizationIdProperty)

         'PropertyName
         Dim OrganizationUnitIdProperty As New StringValuePropertyInfo()
         With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .KeyPosition = 4
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            ' Both organization fields share the "ORG" type reference and the 8-character limit.
            .TypeRef = "ORG"
         End With
         'Add to schema
         Schema.Add(OrganizationUnitIdProperty)

         'PropertyName
         Dim TotalBalanceProperty As New DecimalValuePropertyInfo()
         With TotalBalanceProperty
            .Name = "TotalBalance"
            .ColumnName = "Total_Balance"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Total Balance"
            .Description = "Total Balance"
            .IsValueType = True
            .IsRequired = True
            ' Each amount defaults to 0 and is bounded at ±9999999999999.99, which allows 13
            ' integer digits and 2 decimals.
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         'Add to schema
         Schema.Add(TotalBalanceProperty)

         'PropertyName
         Dim CurrentBalanceProperty As New DecimalValuePropertyInfo()
         With CurrentBalanceProperty
            .Name = "CurrentBalance"
            .ColumnName = "Current_Balance"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Current Balance"
            .Description = "Current Balance"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         'Add to schema
         Schema.Add(CurrentBalanceProperty)

         'PropertyName
         Dim TransactionsLifetimeProperty As New DecimalValuePropertyInfo()
         With TransactionsLifetimeProperty
            .Name = "TransactionsLifetime"
            .ColumnName = "Transactions_Lifetime"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Transactions Lifetime"
            .Description = "Transactions Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         'Add to schema
         Schema.Add(TransactionsLifetimeProperty)

         'PropertyName
         Dim TransactionsFiscalYearToDateProperty As New DecimalValuePropertyInfo()
         With TransactionsFiscalYearToDateProperty
            .Name = "TransactionsFiscalYearToDate"
            .ColumnName = "Transactions_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Transactions Fiscal Year To Date"
            .Description = "Transactions Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         'Add to schema
         Schema.Add(TransactionsFiscalYearToDateProperty)

         'PropertyName
         Dim AddedOnProperty As New DateValuePropertyInfo()
         With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is read once, when this schema is built. The default is therefore the
            ' date at schema construction, not the date each object is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
         End With
         'Add to schema
         Schema.Add(AddedOnProperty)

         'PropertyName
         Dim ChangedOnProperty As New DateValuePropertyInfo()
         ' Unlike AddedOn, this date is neither required nor given a default. The item class
         ' exposes it as read-only.
         With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
         End With
         'Add to schema
         Schema.Add(ChangedOnProperty)

         'PropertyName
         Dim ProformaBalanceProperty As New DecimalValuePropertyInfo()
         With ProformaBalanceProperty
            .Name = "ProformaBalance"
            .ColumnName = "Proforma_Balance"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Proforma Balance"
            .Description = "Proforma Balance"
            .IsValueType = True
            ' ProformaBalance is the one amount not marked required, though it still defaults to
            ' 0.
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
         End With
         'Add to schema
         Schema.Add(ProformaBalanceProperty)

      End With

      'Add schema to schema collection
      Schemas.Add(Schema)

   End Sub

   ''' <summary>
   ''' Looks up a public static PropertyDescriptors on the resolved item type, counting inherited
   ''' ones through FlattenHierarchy. When that type is CustomerBalanceInfo, this is its method
   ''' below, which gives the fixed property order.
   ''' </summary>
   Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim descriptorsMethod As MethodInfo
      Dim apiType As Type = App.GetAPITypeForInterface(GetType(ICustomerBalanceInfo))
      descriptorsMethod = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If descriptorsMethod Is Nothing Then
         ' Without such a method, the plain TypeDescriptor properties are returned, in
         ' TypeDescriptor's order rather than the schema order.
         Return TypeDescriptor.GetProperties(apiType)
      End If
      ' Invoked with no target and no arguments, because the method is shared and takes no
      ' parameters.
      Return CType(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
   End Function

End Class

''' <summary>
'''   Represents the current customer balance information for a particular customer/org item.
''' </summary>
''' <remarks></remarks>
<Serializable(), System.ComponentModel.Description("Customer Balance Info")>
Public Class CustomerBalanceInfo
   Inherits BusinessObject
   Implements ICustomerBalanceInfo

   Public Sub New()
   End Sub

   ''' <summary>
   '''   Construct a new instance of the child business object.
   ''' </summary>
   ''' <param name="Container"></param>
   ''' <remarks></remarks>
   Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' The container passed here becomes the object's owning collection in the base.
      MyBase.New(Container)
   End Sub

   ''' <summary>
   '''   Construct a new instance of the child business object and load with data.
   ''' </summary>
   ''' <param name="Container">The container object.</param>
   ''' <param name="Row">The data row to load the object's values from</param>
   ''' <remarks></remarks>
   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Loads the values from the data row through the base, using the schema's column names.
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
   End Sub

   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' This is the deserialization counterpart of the list's constructor, again delegating
      ' entirely to the base.
      MyBase.new(info, context)
   End Sub

   ''' <summary>
   '''   Return CustomerBalanceInfoList type
   ''' </summary>
   ''' <remarks></remarks>
   Public Overrides ReadOnly Property ContainerType() As Type
      Get
         ' This returns the concrete list class directly, not the type App resolves for
         ' ICustomerBalanceInfoList.
         Return GetType(CustomerBalanceInfoList)
      End Get
   End Property

   <DescriptionAttribute("Master Customer Id"), _
   BindableAttribute(True)> _
   Public Overridable property MasterCustomerId() As String Implements ICustomerBalanceInfo.MasterCustomerId
      Get
         ' The key string must equal the schema property Name "MasterCustomerId". A mismatch
         ' compiles and only fails at run time.
         return CType(Getter("MasterCustomerId"),String)
      End Get
      Set
         Setter("MasterCustomerId", Value)
      End Set
   End Property

   <DescriptionAttribute("Sub Customer Id"), _
   BindableAttribute(True)> _
   Public Overridable property SubCustomerId() As Integer Implements ICustomerBalanceInfo.SubCustomerId
      Get
         ' Getter returns an Object. In VB, CType of Nothing to Integer gives 0, so a value that
         ' was never set reads as 0.
         return CType(Getter("SubCustomerId"),Integer)
      End Get
      Set
         Setter("SubCustomerId", Value)
      End Set
   End Property

   <DescriptionAttribute("Organization Id"), _
   BindableAttribute(True)> _
   Public Overridable property OrganizationId() As String Implements ICustomerBalanceInfo.OrganizationId
      Get
         return CType(Getter("OrganizationId"),String)
      End Get
      Set
         ' The value is stored under the schema name, so the base can apply that property's rules,
         ' such as the 8-character limit and uppercase.
         Setter("OrganizationId", Value)
      End Set
   End Property

   <DescriptionAttribute("Organization Unit Id"), _
   BindableAttribute(True)> _
   Public Overridable property OrganizationUnitId() As String Implements ICustomerBalanceInfo.OrganizationUnitId
      Get
         return CType(Getter("OrganizationUnitId"),String)
      End Get
      Set
         Setter("OrganizationUnitId", Value)
      End Set
   End Property

   <DescriptionAttribute("Total Balance"), _
   BindableAttribute(True)> _
   Public Overridable property TotalBalance() As Decimal Implements ICustomerBalanceInfo.TotalBalance
      Get
         ' As with the integer key, a Nothing from Getter converts to 0D here.
         return CType(Getter("TotalBalance"),Decimal)
      End Get
      Set
         Setter("TotalBalance", Value)
      End Set
   End Property

   <DescriptionAttribute("Current Balance"), _
   BindableAttribute(True)> _
   Public Overridable property CurrentBalance() As Decimal Implements ICustomerBalanceInfo.CurrentBalance
      Get
         return CType(Getter("CurrentBalance"),Decimal)
      End Get
      Set
         Setter("CurrentBalance", Value)
      End Set
   End Property

   <DescriptionAttribute("Transactions Lifetime"), _
   BindableAttribute(True)> _
   Public Overridable property TransactionsLifetime() As Decimal Implements ICustomerBalanceInfo.TransactionsLifetime
      Get
         return CType(Getter("TransactionsLifetime"),Decimal)
      End Get
      Set
         ' All four balance-style amounts use the same Getter/Setter pattern. Only the name string
         ' distinguishes them.
         Setter("TransactionsLifetime", Value)
      End Set
   End Property

   <DescriptionAttribute("Transactions Fiscal Year To Date"), _
   BindableAttribute(True)> _
   Public Overridable property TransactionsFiscalYearToDate() As Decimal Implements ICustomerBalanceInfo.TransactionsFiscalYearToDate
      Get
         return CType(Getter("TransactionsFiscalYearToDate"),Decimal)
      End Get
      Set
         Setter("TransactionsFiscalYearToDate", Value)
      End Set
   End Property

   <DescriptionAttribute("Added On"), _
   BindableAttribute(True)> _
   Public Overridable ReadOnly property AddedOn() As DateTime Implements ICustomerBalanceInfo.AddedOn
      Get
         ' There is no Set accessor, so users of this class cannot assign the date. It comes from
         ' whatever the base stores under "AddedOn", such as a loaded row or the schema default.
         return CType(Getter("AddedOn"),DateTime)
      End Get
   End Property

   <DescriptionAttribute("Changed On"), _
   BindableAttribute(True)> _
   Public Overridable ReadOnly property ChangedOn() As DateTime Implements ICustomerBalanceInfo.ChangedOn
      Get
         ' This is read-only like AddedOn. Since ChangedOn has no schema default, its value
         ' depends on what the base holds.
         return CType(Getter("ChangedOn"),DateTime)
      End Get
   End Property

   <DescriptionAttribute("Proforma Balance"), _
   BindableAttribute(True)> _
   Public Overridable property ProformaBalance() As Decimal Implements ICustomerBalanceInfo.ProformaBalance
      Get
         return CType(Getter("ProformaBalance"),Decimal)
      End Get
      Set
         ' Stored under "ProformaBalance", the one amount the schema does not mark as required.
         Setter("ProformaBalance", Value)
      End Set
   End Property

   Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' A VB array bound of 10 gives 11 slots, indices 0 to 10, one for each property below.
      ' Adding a property means raising the bound and adding a name.
      Dim propertyOrder(10) As String

      Dim attributes(0) As Attribute
      ' Only properties carrying BindableAttribute(True) are requested. Every property here is
      ' marked that way.
      attributes(0) = New BindableAttribute(True)

      propertyOrder(0) = "MasterCustomerId"
      propertyOrder(1) = "SubCustomerId"
      propertyOrder(2) = "OrganizationId"
      propertyOrder(3) = "OrganizationUnitId"
      propertyOrder(4) = "TotalBalance"
      propertyOrder(5) = "CurrentBalance"
      propertyOrder(6) = "TransactionsLifetime"
      propertyOrder(7) = "TransactionsFiscalYearToDate"
      propertyOrder(8) = "AddedOn"
      propertyOrder(9) = "ChangedOn"
      propertyOrder(10) = "ProformaBalance"

      ' Sort with a name array puts the named properties first, in array order, which here matches
      ' the schema order. Any property left out of the array would follow, sorted by name.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerBalanceInfo)), attributes).Sort(propertyOrder)
   End Function

End Class

End Namespace
