' Defines a bindable, serializable collection of customer address business objects backed by the
' CUS_ADDRESS table, and builds the schema that maps each address property to its column, type,
' limits, lookup codes and related lists. InitializeClass resolves the list and item interfaces to
' concrete types through App.GetAPITypeForInterface. InitializeSchema then reads the list
' interface's full name, so the class setup must have run before the schema is built. The typed
' members Item, Add, AddNew, CreateNew, Remove and Fill wrap the untyped base collection by
' casting to and from ICustomerAddress. The shared PropertyDescriptors function exposes the item
' type's property metadata for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' These attributes mark the collection as serializable and as bindable as a list, so designers and
''' binding code can treat it as a data source. The Description text is the caption that tools show
''' for it.
''' </summary>
<Serializable()>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.Description("A collection of CustomerAddress objects.")>
Public Class CustomerAddresses
	Inherits BusinessObjectCollection
	Implements Global.CALNENIX.API.CustomerInfo.ICustomerAddresses

#Region " Constructors "
	''' <summary>
	''' This constructor sets no state of its own. The default name and the type resolution come
	''' from the InitializeClass override.
	''' </summary>
	Public Sub New()
		' Do Nothing
	End Sub
	''' <summary>
	''' Passes the organization and organization unit identifiers to the base collection. This class
	''' keeps no field of its own for them.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
		' Do Nothing
	End Sub
	''' <summary>
	''' Creates the collection under a name and a parent business object. If the base stores this
	''' name, InitializeClass keeps it, because it assigns a default only when Name is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Deserialization constructor used with the Serializable attribute. It restores state from
	''' SerializationInfo entirely through the base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
		' Do Nothing
	End Sub
#End Region

	''' <summary>
	''' Sets the collection's identity before any schema work: the default name, the CustomerInfo
	''' namespace, and the list and item interfaces together with the concrete API types the
	''' application maps them to.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Only an empty name is replaced. A collection created with the name Addresses keeps it,
		' while one with an empty name becomes CustomerAddresses.
		If Me.Name.Length = 0 Then
			Me.Name = "CustomerAddresses"
		End If
		Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
		' InitializeSchema uses this interface's FullName as the schema name, so this assignment
		' must happen before the schema is built.
		Me._ListInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
		' The concrete list type comes from the application's interface-to-type mapping rather
		' than being fixed here.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		' Items are typed by ICustomerAddress, and the typed members below cast elements to this
		' interface.
		Me._ItemInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
		' The item type is resolved the same way as the list type. PropertyDescriptors repeats
		' this same lookup for its reflection.
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub

#Region " Collection Members "
	''' <summary>
	''' Typed indexer over the base list. An index outside 0 to Items.Count - 1 returns Nothing
	''' instead of throwing. With three items, both -1 and 3 give Nothing, while 0 to 2 return the
	''' element cast to ICustomerAddress.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.CustomerInfo.ICustomerAddress Implements Global.CALNENIX.API.CustomerInfo.ICustomerAddresses.Item
		Get
			' And evaluates both bounds. With an empty list, every index fails the second bound,
			' because Count is 0.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' The cast throws InvalidCastException if a stored element does not implement
				' ICustomerAddress. Elements added through the typed Add always implement it,
				' because they arrive as ICustomerAddress.
				Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
			End If
			' Reached only for out-of-range indexes, so callers must check the result for Nothing.
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Loads the address with one CustomerAddressId. Existing filter criteria are cleared, a single
	''' filter on CustomerAddressId is added, and then the parameterless Fill overload runs with
	''' that filter.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal CustomerAddressId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerAddresses.Fill
		' Without the reset, criteria left from an earlier Fill would still be in the filter
		' alongside the new id.
		Filter.Reset()
		' The filter takes the id as text, so 42 is added as "42". CStr on a Long inserts no
		' thousands separators.
		Filter.Add("CustomerAddressId", CStr(CustomerAddressId))
		' Calls the parameterless overload, which uses the filter just built.
		Me.Fill()
	End Sub

	''' <summary>
	''' Adds an address through the base collection and returns Count - 1 as its index. With two
	''' addresses already present, the returned value is 2, which is the new item's position when
	''' the base appends at the end.
	''' </summary>
	Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.CustomerInfo.ICustomerAddress) As Integer Implements Global.CALNENIX.API.CustomerInfo.ICustomerAddresses.Add
		' The cast to IBusinessObject selects the base Add overload. An address object that does
		' not implement IBusinessObject fails here with InvalidCastException.
		MyBase.Add(CType(Item, Global.CALNENIX.API.Core.IBusinessObject))
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Delegates to the base AddNew and casts the result to ICustomerAddress. Unlike CreateNew, it
	''' sets no flag itself and is not mapped to the ICustomerAddresses interface.
	''' </summary>
	Public Function AddNew() As Global.CALNENIX.API.CustomerInfo.ICustomerAddress
		Return CType(MyBase.AddNew, Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
	End Function

	''' <summary>
	''' Builds a new address through BaseCreateNew and marks it as new before returning it. This
	''' method does not call Add, so whether the object also sits in the list depends on
	''' BaseCreateNew.
	''' </summary>
	Public Function CreateNew() As Global.CALNENIX.API.CustomerInfo.ICustomerAddress Implements Global.CALNENIX.API.CustomerInfo.ICustomerAddresses.CreateNew
		Dim obj As IBusinessObject = MyBase.BaseCreateNew()
		' The new-object flag is set here rather than left to the caller, so every object handed
		' out by CreateNew reports itself as new.
		obj.IsNewObjectFlag = True
		Return CType(obj, Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
	End Function
	''' <summary>
	''' Typed wrapper that casts the address to IBusinessObject so the base Remove overload is
	''' chosen. Like AddNew, it is not mapped to the ICustomerAddresses interface.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
		MyBase.Remove(CType(Item, Global.CALNENIX.API.Core.IBusinessObject))
	End Sub
#End Region

	''' <summary>
	''' Builds the one schema for this collection. It holds table-backed value properties with
	''' column names, lookup code properties, related list properties, and a last group of
	''' properties with no column. The schema is registered with the collection only at the very
	''' end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' Define the schema.
		Dim objSchema As CALNENIX.API.Core.ISchema
		' A new Schema object is created on every call. Running this method again would therefore
		' add a second schema rather than change the first.
		objSchema = New CALNENIX.API.Core.Schema
		' The schema name depends on InitializeClass having set _ListInterface. If that field were
		' still Nothing, reading FullName would throw NullReferenceException.
		objSchema.Name = Me._ListInterface.FullName
		objSchema.ItemCaption = "Customer Address"
		objSchema.TableName = "CUS_ADDRESS"
		' The schema targets a table, matching the TableName set above.
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " CustomerAddressId Property Definition "
		' CustomerAddressId is the only property here given a KeyPosition, so it alone forms the
		' key. Its range, 0 to 999999999999, allows up to twelve digits.
		Dim objProperty As New CALNENIX.API.Core.LongValuePropertyInfo
		With objProperty
			.Name = "CustomerAddressId"
			.ColumnName = "CUS_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address ID"
			.Description = "This value property displays the Address ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			' PropertySequenceNumber is set on only five properties: CustomerAddressId 1,
			' MasterCustomerId 2, SubCustomerId 3, FormattedAddress 7 and CountryCode 10. The rest
			' have none.
			.PropertySequenceNumber = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(objProperty)
#End Region

#Region " MasterCustomerId Property Definition "
		' The customer id's maximum length is copied from the runtime parameters when the schema
		' is built. A later change to that setting therefore only reaches schemas built
		' afterwards.
		Dim strProperty As New StringValuePropertyInfo
		With strProperty
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Customer ID"
			.Description = "This value property displays the Customer ID."
			.IsValueType = True
			.IsRequired = True
			.PropertySequenceNumber = 2
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			' The NoPunctuation rule is shared with AddedBy and ChangedBy, the other
			' identifier-style strings in this schema.
			.Capitalization = CapitalizationRuleEnum.NoPunctuation
			' Left padding with '0' and an empty prefix set how short customer ids are filled. For
			' example, if padding runs to a MaxLength of 8, the id 123 would become 00000123.
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(strProperty)
#End Region

#Region " SubCustomerId Property Definition "
		' The sub-customer number is limited to 0 through 999, three digits at most. Together with
		' MasterCustomerId, it links the address to a single record in CustomerInformation.
		Dim intProperty As New IntegerValuePropertyInfo
		With intProperty
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sub ID"
			.Description = "This value property displays the Sub ID."
			.IsValueType = True
			.IsRequired = True
			.PropertySequenceNumber = 3
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(intProperty)
#End Region

#Region " Address1 Property Definition "
		' strProperty is reused for the next property. Each reuse assigns a New instance first, so
		' objects already added to the schema are left unchanged.
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "Address1"
			.ColumnName = "ADDRESS_1"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address 1"
			.Description = "This value property displays the first address line."
			.IsValueType = True
			' Each of the four address lines allows 80 characters and is offered for advanced
			' search.
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_LINE"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProperty)
#End Region

#Region " Address2 Property Definition "
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "Address2"
			.ColumnName = "ADDRESS_2"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address 2"
			.Description = "This value property displays the second address line."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_LINE"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProperty)
#End Region

#Region " Address3 Property Definition "
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "Address3"
			.ColumnName = "ADDRESS_3"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address 3"
			.Description = "This value property displays the third address line."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_LINE"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProperty)
#End Region

#Region " Address4 Property Definition "
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "Address4"
			.ColumnName = "ADDRESS_4"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address 4"
			.Description = "This value property displays the fourth address line."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_LINE"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProperty)
#End Region

#Region " City Property Definition "
		' City, State and County share the TitleFirst capitalization rule and a 40-character
		' limit.
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "City"
			.ColumnName = "CITY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "City"
			.Description = "This value property displays the city name."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.TitleFirst
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_CITY"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProperty)
#End Region

#Region " State Property Definition "
		' This variable is reused for several later string properties. As with strProperty, each
		' reuse starts with New, so the State definition already added is untouched.
		Dim strPostalCodeProperty As New StringValuePropertyInfo
		With strPostalCodeProperty
			.Name = "State"
			.ColumnName = "STATE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "State"
			.Description = "This value property displays the name of the state."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.TitleFirst
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_CITY"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strPostalCodeProperty)
#End Region

#Region " PostalCode Property Definition "
		strPostalCodeProperty = New StringValuePropertyInfo
		With strPostalCodeProperty
			' The postal code allows 15 characters. The PostalCodeInfo list below matches related
			' records on this value.
			.Name = "PostalCode"
			.ColumnName = "POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Postal Code"
			.Description = "This value property displays the postal code."
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "POSTAL_CODE"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strPostalCodeProperty)
#End Region

#Region " CountryDescription Property Definition "
		strPostalCodeProperty = New StringValuePropertyInfo
		With strPostalCodeProperty
			' Country description text stored in its own column next to the CountryCode code
			' property. It has no relationship of its own.
			.Name = "CountryDescription"
			.ColumnName = "COUNTRY_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Description"
			.Description = "This value property displays the country description."
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strPostalCodeProperty)
#End Region

#Region " County Property Definition "
		strPostalCodeProperty = New StringValuePropertyInfo
		With strPostalCodeProperty
			.Name = "County"
			.ColumnName = "COUNTY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "County"
			.Description = "This value property displays the county."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.TitleFirst
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_CITY"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strPostalCodeProperty)
#End Region

#Region " FormattedAddress Property Definition "
		strPostalCodeProperty = New StringValuePropertyInfo
		With strPostalCodeProperty
			.Name = "FormattedAddress"
			.ColumnName = "FORMATTED_ADDRESS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Formatted Address"
			.Description = "This value property displays the formatted address."
			.IsValueType = True
			' Marked read-only on insert. FormattedCityStatePostal has the same rule, and they are
			' the only two properties here that do.
			.IsReadOnly.OnInsert = True
			.PropertySequenceNumber = 7
			' 400 characters, the same limit as SFDCFormattedAddress and DPVFootnoteCode.
			.MaxLength = 400
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strPostalCodeProperty)
#End Region

#Region " OneTimeUseFlag Property Definition "
		' A Boolean with a default of False. IsDefaultCountryCode later reuses this variable, but
		' with a new instance.
		Dim bolProperty As New BooleanValuePropertyInfo
		With bolProperty
			.Name = "OneTimeUseFlag"
			.ColumnName = "ONE_TIME_USE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "One Time Use"
			.Description = "This value property allows setting the One Time Use flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(bolProperty)
#End Region

#Region " PostalCarrierRoute Property Definition "
		Dim strPostalCarrierRoute As New StringValuePropertyInfo
		With strPostalCarrierRoute
			.Name = "PostalCarrierRoute"
			.ColumnName = "POSTAL_CARRIER_ROUTE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Postal Carrier Route"
			.Description = "This value property displays the postal carrier route."
			.IsValueType = True
			' The postal routing fields are short strings: 4 characters for the carrier route and
			' 6 for the delivery point.
			.MaxLength = 4
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strPostalCarrierRoute)
#End Region

#Region " PostalDeliveryPoint Property Definition "
		Dim strPostalDeliveryPoint As New StringValuePropertyInfo
		With strPostalDeliveryPoint
			.Name = "PostalDeliveryPoint"
			.ColumnName = "POSTAL_DELIVERY_POINT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Delivery Point"
			.Description = "This value property displays the delivery point."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strPostalDeliveryPoint)
#End Region

#Region " CongressionalDistrict Property Definition "
		' Each of the five district fields allows 12 characters: congressional, school,
		' commission, ward and assembly. All except CommissionDistrict are available for advanced
		' search.
		Dim strProvinceProperty As New StringValuePropertyInfo
		With strProvinceProperty
			.Name = "CongressionalDistrict"
			.ColumnName = "CONGRESSIONAL_DISTRICT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Congressional District"
			.Description = "This value property displays the congressional district."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strProvinceProperty)
#End Region

#Region " SchoolDistrict Property Definition "
		Dim strSchoolDistrictProperty As New StringValuePropertyInfo
		With strSchoolDistrictProperty
			.Name = "SchoolDistrict"
			.ColumnName = "SCHOOL_DISTRICT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "School District"
			.Description = "This value property displays the school district."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strSchoolDistrictProperty)
#End Region

#Region " CommissionDistrict Property Definition "
		Dim strCommissionDistrictProperty As New StringValuePropertyInfo
		With strCommissionDistrictProperty
			.Name = "CommissionDistrict"
			.ColumnName = "COMMISSION_DISTRICT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Commission District"
			.Description = "This value property displays the common district."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strCommissionDistrictProperty)
#End Region

#Region " WardDistrict Property Definition "
		Dim strWardDistrictProperty As New StringValuePropertyInfo
		With strWardDistrictProperty
			.Name = "WardDistrict"
			.ColumnName = "WARD_DISTRICT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ward District"
			.Description = "This value property displays the ward district."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strWardDistrictProperty)
#End Region

#Region " AssemblyDistrict Property Definition "
		Dim strAssemblyDistrictProperty As New StringValuePropertyInfo
		With strAssemblyDistrictProperty
			.Name = "AssemblyDistrict"
			.ColumnName = "ASSEMBLY_DISTRICT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Assembly District"
			.Description = "This value property displays the assembly district."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		objSchema.Add(strAssemblyDistrictProperty)
#End Region

#Region " AddedBy Property Definition "
		' AddedBy is required and limited to 20 characters. ChangedBy has the same limit but is
		' not required.
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.NoPunctuation
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(strProperty)
#End Region

#Region " AddedOn Property Definition "
		' The audit dates map to the ADDDATE and MODDATE columns as DateTime values, with no
		' default set.
		Dim dtmProperty As New CALNENIX.API.Core.DateValuePropertyInfo
		With dtmProperty
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(dtmProperty)
#End Region

#Region " ChangedBy Property Definition "
		strProperty = New StringValuePropertyInfo
		With strProperty
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.NoPunctuation
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(strProperty)
#End Region

#Region " ChangedOn Property Definition "
		dtmProperty = New CALNENIX.API.Core.DateValuePropertyInfo
		With dtmProperty
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(dtmProperty)
#End Region

#Region " ConcurrencyId Property Definition "
		' ConcurrencyId defaults to 0 and uses the same 0 to 999999999999 range as
		' CustomerAddressId.
		Dim lngProperty As New CALNENIX.API.Core.LongValuePropertyInfo
		With lngProperty
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "This value property displays the currency ID."
			.IsValueType = True
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(lngProperty)
#End Region

#Region " Validated By Name "
		' ValidatedBy and ValidatedOn form the validation audit pair. ValidatedBy allows 24
		' characters, four more than AddedBy and ChangedBy.
		Dim strValidatedBy As New StringValuePropertyInfo
		With strValidatedBy
			.Name = "ValidatedBy"
			.ColumnName = "VALIDATED_BY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Validated By"
			.Description = "This value property displays the name of the person who validated the record."
			.IsValueType = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strValidatedBy)
#End Region

#Region " Validated On Date "
		Dim dtmValidatedOn As New DateValuePropertyInfo
		With dtmValidatedOn
			.Name = "ValidatedOn"
			.ColumnName = "VALIDATED_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Validated On"
			.Description = "This value property displays the date that the record was validated."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(dtmValidatedOn)
#End Region

#Region "FIPSCountyNumber Property Definition "
		' The FIPS county number and the three US lot fields are short strings of 6, 6, 4 and 4
		' characters. None of them is available for advanced search.
		Dim strFIPSCountyNumber As New StringValuePropertyInfo
		With strFIPSCountyNumber
			.Name = "FIPSCountyNumber"
			.ColumnName = "FIPS_COUNTY_NUMBER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "FIPS County Number"
			.Description = "This value property displays the Fips County Number."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strFIPSCountyNumber)
#End Region

#Region "USLotCode Property Definition "
		Dim strUSLotCode As New StringValuePropertyInfo
		With strUSLotCode
			.Name = "USLotCode"
			.ColumnName = "US_LOT_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "US Lot Code"
			.Description = "This value property displays the US Lot Code."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strUSLotCode)
#End Region

#Region "USLotSequence Property Definition "
		Dim strUSLotSequence As New StringValuePropertyInfo
		With strUSLotSequence
			.Name = "USLotSequence"
			.ColumnName = "US_LOT_SEQUENCE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "US Lot Sequence"
			.Description = "This value property displays the US Lot Sequence."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strUSLotSequence)
#End Region

#Region "USLotHex Property Definition "
		Dim strUSLotHex As New StringValuePropertyInfo
		With strUSLotHex
			.Name = "USLotHex"
			.ColumnName = "US_LOT_HEX"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "US Lot Hex"
			.Description = "This value property displays the US Lot Hex."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strUSLotHex)
#End Region

#Region " IsDefaultCountryCode Property Definition "
		' Maps to IS_DEFAULT_COUNTRY_CODE_FLAG. Unlike OneTimeUseFlag, no DefaultValue is set.
		bolProperty = New BooleanValuePropertyInfo
		With bolProperty
			.Name = "IsDefaultCountryCode"
			.ColumnName = "IS_DEFAULT_COUNTRY_CODE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Is Default Country Code"
			.Description = "Determines if the country code of the address is the default country code of the logged in user"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(bolProperty)
#End Region

#Region " Latitude Property Definition "
		' Latitude and Longitude are decimals bounded from -360 through 360. Both are marked
		' Optional for database fill, and they are the only properties here with that priority.
		Dim decProperty As New DecimalValuePropertyInfo
		With decProperty
			.Name = "Latitude"
			.ColumnName = "LATITUDE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Latitude"
			.Description = "This value property displays the customer address latitude. "
			.IsValueType = True
			.DatabaseFillPriority = DatabasePropertyLoadPriority.Optional
			.MinValue = -360
			.MaxValue = 360
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "decimal"
		End With
		objSchema.Add(decProperty)
#End Region

#Region " Longitude Property Definition "
		decProperty = New DecimalValuePropertyInfo
		With decProperty
			.Name = "Longitude"
			.ColumnName = "LONGITUDE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Longitude"
			.Description = "This value property displays the customer address longitude."
			.IsValueType = True
			.DatabaseFillPriority = DatabasePropertyLoadPriority.Optional
			.MinValue = -360
			.MaxValue = 360
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "decimal"
		End With
		objSchema.Add(decProperty)
#End Region

#Region " DPVFootnoteCode Property Definition "
		' Stores the DPV footnote code text, up to 400 characters. The column-less DPVFootnote
		' property near the end carries its description.
		Dim strDPVFootnoteCode As New StringValuePropertyInfo
		With strDPVFootnoteCode
			.Name = "DPVFootnoteCode"
			.ColumnName = "DPV_FOOTNOTE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "DPV Footnote"
			.Description = "This property displays the DPV Footnote code of a customer address"
			.IsValueType = True
			.MaxLength = 400
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(strDPVFootnoteCode)
#End Region

#Region " DPVVacantFlag Property Definition "
		' Defined with StringValuePropertyInfo, the YES_NO TypeRef and no MaxLength, so its value
		' is handled as a string rather than as a Boolean like OneTimeUseFlag.
		Dim strDpvVacantFlag As New StringValuePropertyInfo
		With strDpvVacantFlag
			.Name = "DPVVacantFlag"
			.ColumnName = "DPV_VACANT_FLAG"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "DPV Vacant"
			.Description = "Indicates whether the building is vacant (unoccupied for 90 days)."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(strDpvVacantFlag)
#End Region

#Region " DPVMailCanBeDelivered Property Definition "
		' Exposed under the name DPVMailCanBeDeliveredFlag, so code that looks it up by name must
		' use that spelling. It has the same string-based YES_NO shape as DPVVacantFlag.
		Dim strDpvMailCanBeDelivered As New StringValuePropertyInfo
		With strDpvMailCanBeDelivered
			.Name = "DPVMailCanBeDeliveredFlag"
			.ColumnName = "DPV_MAIL_CAN_BE_DELIVERED_FLAG"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "DPV Mail Can Be Delivered"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(strDpvMailCanBeDelivered)
#End Region

#Region " FormattedCityStatePostal Property Definition "
		' Read-only on insert like FormattedAddress, and limited to 100 characters.
		Dim NarrowAddressProp As New StringValuePropertyInfo
		With NarrowAddressProp
			.Name = "FormattedCityStatePostal"
			.ColumnName = "FORMATTED_CITY_STATE_POSTAL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Formatted City State Postal"
			.Description = "This value property displays the formatted City, State and Postal Code."
			.IsValueType = True
			.IsReadOnly.OnInsert = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(NarrowAddressProp)
#End Region

#Region " SFDCFormattedAddress Property Definition "
		' A separate 400-character formatted address column. Unlike FormattedAddress, it is not
		' read-only on insert.
		Dim NarrowAddressProp2 As New StringValuePropertyInfo
		With NarrowAddressProp2
			.Name = "SFDCFormattedAddress"
			.ColumnName = "SFDC_FORMATTED_ADDRESS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "SFDC Formatted Address"
			.Description = "This value property displays the formatted address."
			.IsValueType = True
			.MaxLength = 400
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(NarrowAddressProp2)
#End Region

#Region " AddressStatusCode Code Property Definition "
		' Code properties take their allowed values from application codes chosen by a Subsystem
		' parameter and a Type parameter. AddressStatusCode is required and uses subsystem CUS
		' with type ADDRESS_STATUS.
		Dim objAddressStatusCode As New CodePropertyInfo
		With objAddressStatusCode
			.Name = "AddressStatusCode"
			.ColumnName = "ADDRESS_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Address Status"
			.Description = "This code property displays the Address Status code."
			.IsRequired = True
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_STATUS", False))
		End With
		objSchema.Add(objAddressStatusCode)
#End Region

#Region " PostalOverrideCode Code Property Definition "
		' An optional code from subsystem CUS with type POSTAL_OVERRIDE.
		Dim objPostalOverrideCode As New CodePropertyInfo
		With objPostalOverrideCode
			.Name = "PostalOverrideCode"
			.ColumnName = "POSTAL_OVERRIDE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Postal Override Code"
			.Description = "This code property displays the Postal Override code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "POSTAL_OVERRIDE", False))
		End With
		objSchema.Add(objPostalOverrideCode)
#End Region

#Region " PostalErrorCode Code Property Definition "
		' The postal error, RDI, DPV status and DPV CMRA codes follow the same pattern, with types
		' POSTAL_ERROR, RDI, DPV and CMRA. None of them is required.
		Dim objPostalErrorCode As New CodePropertyInfo
		With objPostalErrorCode
			.Name = "PostalErrorCode"
			.ColumnName = "POSTAL_ERROR_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Postal Error Code"
			.Description = "This code property displays the Postal Error code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "POSTAL_ERROR", False))
		End With
		objSchema.Add(objPostalErrorCode)
#End Region

#Region " CountryCode Property Definition "
		' CountryCode differs from the other code properties. Its Type is
		' CountryCodeByDisplayOrder instead of AppCode, and it passes no Subsystem or Type
		' parameters. It is required and has sequence number 10.
		Dim objCountryCode As New CodePropertyInfo
		With objCountryCode
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(CountryCodeByDisplayOrder)
			.Caption = "Country"
			.Description = "This code property displays the Country code."
			.PropertySequenceNumber = 10
			.IsRequired = True
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCountryCode)
#End Region

#Region " RDI Code Property Definition "
		Dim objRDICode As New CodePropertyInfo
		With objRDICode
			.Name = "RDICode"
			.ColumnName = "RDI"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "RDI"
			.Description = "This code property displays the RDI code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "RDI", False))
		End With
		objSchema.Add(objRDICode)
#End Region

#Region " DPVStatusCode Property Definition "
		Dim objDPVStatusCode As New CodePropertyInfo
		With objDPVStatusCode
			.Name = "DPVStatusCode"
			.ColumnName = "DPV_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "DPV Status"
			.Description = "This code property displays the Dpv Status code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "DPV", False))
		End With
		objSchema.Add(objDPVStatusCode)
#End Region

#Region " DPVCMRACode Property Definition "
		Dim objDPVCMRACode As New CodePropertyInfo
		With objDPVCMRACode
			.Name = "DPVCMRACode"
			.ColumnName = "DPV_CMRA_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "DPV CMRA"
			.Description = "This code property displays the Dpv Cmra code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CMRA", False))
		End With
		objSchema.Add(objDPVCMRACode)
#End Region

#Region " Details Property Definition "
		' Details links child address detail rows through CustomerAddressId as the key pair.
		' MasterCustomerId and SubCustomerId are non-key pairs whose flags ask for the parent's
		' values to be carried to the children.
		Dim RecListConfig As New ListPropertyInfo
		With RecListConfig
			.Name = "Details"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Address Details"
			.Description = "This value property displays the Customer Address Details for this address."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' A key pair with the None flag. Children are matched on CustomerAddressId, but this
			' pair requests no value propagation.
			.Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			' The combined flags name both child inserts and child updates, so propagation is
			' requested in both cases, not just when a child is inserted. SubCustomerId below uses
			' the same flags.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", False, ValuePropogationFlags.ChildInserts Or ValuePropogationFlags.ChildUpdates))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", False, ValuePropogationFlags.ChildInserts Or ValuePropogationFlags.ChildUpdates))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(RecListConfig)
#End Region
#Region " Country Property Definition "
		' Resolves the country record for CountryCode, with MaxOccurs 1, so at most one record. It
		' is Private, as are the structure, postal code and city lists.
		Dim CountryListConfig As New ListPropertyInfo
		With CountryListConfig
			.Name = "Country"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationCountry)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Country Record"
			.Description = "This list property details the country record related to the country code."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationCountries)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.Private
		End With
		objSchema.Add(CountryListConfig)
#End Region

#Region " CustomerAddressStructures List Property "
		' Address structures are matched on CountryCode. CustomerAddressStructuresAll below
		' declares no relationship pairs, so it is not tied to any field of the address.
		Dim CustAddStructList As New Core.ListPropertyInfo
		With CustAddStructList
			.Name = "CustomerAddressStructures"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Address Structures"
			.Description = "This list property displays the Customer Addresss Structures."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.Private
		End With
		objSchema.Add(CustAddStructList)
#End Region

#Region " CustomerAddressStructuresAll List Property "
		Dim CustAddStructAllPopList As New Core.ListPropertyInfo
		With CustAddStructAllPopList
			.Name = "CustomerAddressStructuresAll"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Address Structures All"
			.Description = "This list property displays all the Customer Address Structures."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.Private
		End With
		objSchema.Add(CustAddStructAllPopList)
#End Region

#Region " PostalCodeInfo Property "
		' PostalCodeInfo and CityInfo both target IApplicationPostalCodes but match on different
		' fields: PostalCode here, and City in CityInfo.
		Dim PostalCodeList As New Core.ListPropertyInfo
		With PostalCodeList
			.Name = "PostalCodeInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Postal Codes"
			.Description = "This list property displays the postal codes."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("PostalCode", "PostalCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.Private
		End With
		objSchema.Add(PostalCodeList)
#End Region

#Region " State List Property "
		' StateInfo matches on two pairs: CountryCode to CountryCode, and the address's State to
		' the target's StateCode. This means a state is looked up within its country.
		Dim csStateList As New Core.ListPropertyInfo
		With csStateList
			.Name = "StateInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationStates)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "State Information"
			.Description = "This list property displays known information about the selected state."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationStates)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("State", "StateCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(csStateList)
#End Region

#Region " City List Property "
		Dim CityList As New Core.ListPropertyInfo
		With CityList
			.Name = "CityInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "City Information"
			.Description = "This list property displays city information."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("City", "City", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.Private
		End With
		objSchema.Add(CityList)
#End Region

#Region " CustomerInfo Property "
		' Links the address back to its customer through the MasterCustomerId and SubCustomerId
		' pair, with at most one record.
		Dim CustomerList As New Core.ListPropertyInfo
		With CustomerList
			.Name = "CustomerInformation"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.ImplicitRelationship
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(CustomerList)
#End Region

#Region " AddressLocations Property Definition "
		' AddressLocation is the only relationship here of type OwningChild; every other list uses
		' ImplicitRelationship. It holds at most one geographic location, keyed by
		' CustomerAddressId.
		Dim GeocodeList As New Core.ListPropertyInfo
		With GeocodeList
			.Name = "AddressLocation"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressGeographicLocation)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Address Location"
			.Description = "This list property displays geogrpahic location information."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressGeographicLocations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OwningChild
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(GeocodeList)
#End Region

#Region " CanEdit Transient Property Definition "
		' From here on, the properties set no ColumnName, unlike all the value properties above.
		' CanEdit defaults to False.
		Dim objTransientProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
		With objTransientProperty
			.Name = "CanEdit"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Can Address Fields be modified"
			.Description = "This transient property allows the Address Fieldsto be modified. This is TRUE if the address type code is blank, or the address is linked."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.DefaultValue = False
		End With
		objSchema.Add(objTransientProperty)
#End Region

#Region " IsAddressValidated Transient Property Definition "
		' IsAddressValidated and IsAddressValidationAutoRespond are Booleans that default to False
		' and have no column.
		Dim IsAddressValidatedProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
		With IsAddressValidatedProperty
			.Name = "IsAddressValidated"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Is Address Validated"
			.Description = "This transient property determines if the address is validated."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.DefaultValue = False
		End With
		objSchema.Add(IsAddressValidatedProperty)
#End Region

#Region " IsAddressValidationAutoRespond Transient Property Definition "
		Dim objAddressValidateAutoRespondPropertyTransientProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
		With objAddressValidateAutoRespondPropertyTransientProperty
			.Name = "IsAddressValidationAutoRespond"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Is Address Validation Auto Respond Set"
			.Description = "Determines if Address Validation Auto Respond Set"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.DefaultValue = False
		End With
		objSchema.Add(objAddressValidateAutoRespondPropertyTransientProperty)
#End Region

#Region " AddressChangeDate Transient Property Definition "
		' Uses ObjectValuePropertyInfo with Type DateTime, rather than DateValuePropertyInfo as
		' AddedOn and ChangedOn do. No default value is set.
		Dim AddressChgDateProperty As New Core.ObjectValuePropertyInfo
		With AddressChgDateProperty
			.Name = "AddressChangeDate"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address Change Date"
			.Description = "This transient property displays the date the address information was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(AddressChgDateProperty)
#End Region

#Region " CanAddressFieldsBeMarkedRequired Transient Property Definition "
		' No DefaultValue is set for this Boolean, unlike CanEdit and the two validation flags.
		Dim AddressFIeldRequired As New Core.BooleanValuePropertyInfo
		With AddressFIeldRequired
			.Name = "CanAddressFieldsBeMarkedRequired"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Can Address Fields Be Marked Required"
			.Description = "This transient property displays whether required status of Address fields be refreshed on validate."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(AddressFIeldRequired)
#End Region

#Region " DPVFootnote Transient Property Definition "
		' Holds the description text for the DPVFootnoteCode value. It sets neither a MaxLength
		' nor a column.
		Dim objDPVFootnote As New Core.StringValuePropertyInfo
		With objDPVFootnote
			.Name = "DPVFootnote"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "DPV Footnote"
			.Description = "This property displays the description of the DPV Footnote code for the customer address"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDPVFootnote)
#End Region

		' The schema is added only after all of its properties. A new property definition must be
		' placed above this line to be included.
		Me.Schemas.Add(objSchema)
	End Sub

	''' <summary>
	''' Returns property descriptors for the item type, so binding code can describe address columns
	''' without an instance. The item interface is resolved to its concrete type, and a public
	''' static PropertyDescriptors method is looked up on it. If no such method exists,
	''' TypeDescriptor.GetProperties on that type is returned instead.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim objAPIType As Type
		Dim infoMethod As System.Reflection.MethodInfo

		objAPIType = App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress))
		' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors declared
		' on a base class of the item type. The method found must take no parameters and return a
		' PropertyDescriptorCollection, because it is invoked without arguments and then cast.
		infoMethod = objAPIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		'   If no specific method for this class, call the default PropertyDescriptors.
		If infoMethod Is Nothing Then
			' Fallback: the standard component-model descriptors built from the concrete item
			' type's properties.
			Return System.ComponentModel.TypeDescriptor.GetProperties(objAPIType)
		Else
			' Nothing is passed as the target because the method is static. Invoke wraps any
			' exception thrown by the method in a TargetInvocationException.
			Return CType(infoMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function
End Class
End Namespace
