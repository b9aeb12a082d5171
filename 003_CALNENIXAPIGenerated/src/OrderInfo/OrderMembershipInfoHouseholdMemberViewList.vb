' Wraps one database view of membership household members tied to order lines as a typed,
' data-bindable collection. InitializeClass names the list, sets its namespace and stores the list
' and item interfaces, resolving each to a concrete type through
' [Global].App.GetAPITypeForInterface. InitializeSchema then builds one schema from the interface
' name, describing every view column as a typed property with caption, length, range and
' formatting rules, plus a one-to-one relationship to a corporate customer. Fill narrows the base
' query to one order line by resetting the shared Filter before calling the base Fill, and the
' typed Item, Add, AddNew, CreateNew and Remove members pass through to the base collection while
' exposing the item interface. A shared PropertyDescriptors function gives binding code the item's
' property descriptors without an instance.
Imports System.ComponentModel

Namespace OrderInfo

''' <summary>
''' Serializable, ListBindable and Bindable let the collection be serialized and offered to
''' data-binding tools as a list of rows, and the Description text is what such tools display for
''' the type.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of Order Membership Info Household Member View objects")> _
Public Class OrderMembershipInfoHouseholdMemberViewList
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList

	''' <summary>
	''' Does nothing beyond the base constructor, so all setup comes from the base class and the
	''' InitializeClass and InitializeSchema overrides below.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Passes the organization and organization unit pair to the base unchanged; this class keeps
	''' no copy of them.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' The Name given here is kept by InitializeClass, which only writes the default name when Name
	''' is empty at that point.
	''' </summary>
	Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	
	''' <summary>
	''' Deserialization constructor used with the Serializable attribute; the base class restores
	''' the state from info and context.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the identity and type mapping that the rest of the class reads, so it has to run before
	''' InitializeSchema, which uses _ListInterface.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' The default applies only when Name is empty, so a name passed to the Name/ParentObject
		' constructor is not overwritten here.
		If Me.Name.Length = 0 Then Me.Name = "OrderMembershipInfoHouseholdMemberViewList"
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo

		' InitializeSchema reads _ListInterface.FullName for the schema name, so this field must
		' be set before the schema is built.
		_ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
		' The concrete list type is looked up from the interface at runtime instead of being fixed
		' to this class, so whatever type the application maps to the interface is the one
		' reported.
		Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
		_ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView)
		' The item type is resolved the same way; the shared PropertyDescriptors function repeats
		' this lookup because it cannot reach the instance field.
		Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub
	
	''' <summary>
	''' Returns Nothing for any index outside 0 to Count - 1 instead of raising an error: with 3
	''' items, indexes 0, 1 and 2 return elements while -1 and 3 both return Nothing, so callers
	''' must test the result. The non-short-circuit And is harmless here because both sides are
	''' plain comparisons.
	''' </summary>
	Default Public Overloads ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView Implements API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList.Item
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count
				Return MyBase.Item(nIndex)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	''' <summary>
	''' Loads only the rows of one order line. Reset comes first so criteria from an earlier Fill do
	''' not pile up with the new ones; the two keys match the schema properties OrderNumber and
	''' OrderLineNumber, which hold key positions 1 and 2.
	''' </summary>
	Public Overridable Overloads Sub Fill(OrderNumber As System.String, OrderLineNumber As System.Int32)
		Me.Filter.Reset()
		Me.Filter.Add("OrderNumber", OrderNumber)
		Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
		' The parameterless base Fill runs the query with the filter set just above.
		Me.Fill()
	End Sub

	''' <summary>
	''' Reports the new element's position as Count - 1 read after the add, which is the last slot:
	''' with 4 items before the call, the result is 4.
	''' </summary>
	Public Function Add(Item As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView) As Int32
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Typed pass-through: the object made by the base AddNew is returned as the item interface.
	''' </summary>
	Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
		Return MyBase.AddNew()
	End Function

	''' <summary>
	''' Obtains a fresh item from BaseCreateNew and marks it new before handing it back as the item
	''' interface.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
		Dim myObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		' IsNewObjectFlag is set here, on the returned object, because BaseCreateNew itself is not
		' shown setting it.
		myObj.IsNewObjectFlag = True
		Return myObj
	End Function

	''' <summary>
	''' Typed pass-through to the base Remove, so only the item interface is accepted at compile
	''' time.
	''' </summary>
	Public Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView)
		MyBase.Remove(Item)
	End Sub
	
	''' <summary>
	''' Builds one Schema for the view: each column becomes a property-info object carrying its
	''' property name, column name, .NET type, caption and description, an access modifier, plus
	''' length, range, required, padding or capitalization rules where set, and is added to the
	''' schema; the finished schema is added to Schemas at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		
		Dim oSchema As CALNENIX.API.Core.ISchema
		
		oSchema = New CALNENIX.API.Core.Schema()
		' The schema is keyed by the list interface's full name, which depends on InitializeClass
		' having set _ListInterface.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Order Membership Info Household Member View"
		oSchema.TableName = "ORD_MEMBERSHIP_INFO_HH_MEMBER_VW"
		' UsePrimarySearchGroup is assigned the text "False" rather than a Boolean value.
		oSchema.UsePrimarySearchGroup = "False"
		' Marks the backing database object as a view rather than a table.
		oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

		'Assign Schema Properties
		Dim CustomerHouseholdMemberIdProp As CALNENIX.API.Core.LongValuePropertyInfo
		' A required Int64 identifier, with no MinValue or MaxValue set, unlike ProductId below.
		CustomerHouseholdMemberIdProp = New CALNENIX.API.Core.LongValuePropertyInfo
		With CustomerHouseholdMemberIdProp
			.Name = "CustomerHouseholdMemberId"
			.ColumnName = "CUS_HH_MEMBER_ID"
			.Type = GetType(System.Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Customer Household Member Id"
			.Description = "Customer Household Member Id"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(CustomerHouseholdMemberIdProp)

		Dim CustomerHouseholdIdProp As CALNENIX.API.Core.StringValuePropertyInfo
		' The maximum length is read from the runtime parameter CustomerIDLength rather than
		' fixed, so it follows that setting; the value is uppercased and left-padded with "0" with
		' an empty padding prefix, the same rule set used by the other customer ID properties
		' here.
		CustomerHouseholdIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With CustomerHouseholdIdProp
			.Name = "CustomerHouseholdId"
			.ColumnName = "CUS_HOUSEHOLD_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Customer Household Id"
			.Description = "Customer Household Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(CustomerHouseholdIdProp)

		Dim LastFirstNameProp As CALNENIX.API.Core.StringValuePropertyInfo
		LastFirstNameProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Optional name text up to 80 characters; not marked required.
		With LastFirstNameProp
			.Name = "LastFirstName"
			.ColumnName = "LAST_FIRST_NAME"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Last First Name"
			.Description = "Last First Name"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "FULL_NAME"
		End With
		oSchema.Add(LastFirstNameProp)

		Dim AssociationProp As CALNENIX.API.Core.StringValuePropertyInfo
		AssociationProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Free text of up to 8000 characters with the plain varchar type reference.
		With AssociationProp
			.Name = "Association"
			.ColumnName = "ASSOCIATION"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Association"
			.Description = "Association"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(AssociationProp)

		Dim PrimaryassociationflagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
		PrimaryassociationflagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
		' Booleans in this schema use the YES_NO type reference; none of them is marked required.
		With PrimaryassociationflagProp
			.Name = "Primaryassociationflag"
			.ColumnName = "PRIMARYASSOCIATIONFLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Primary Association Flag"
			.Description = "Primaryassociationflag"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(PrimaryassociationflagProp)

		Dim MembershipProp As CALNENIX.API.Core.StringValuePropertyInfo
		MembershipProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Up to 500 characters, using the product medium-description type reference.
		With MembershipProp
			.Name = "Membership"
			.ColumnName = "MEMBERSHIP"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Membership"
			.Description = "Membership"
			.IsValueType = True
			.MaxLength = 500
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(MembershipProp)

		Dim InitialBeginDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		InitialBeginDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		' The date properties in this schema all map to DateTime with the datetime type reference,
		' and none is marked required.
		With InitialBeginDateProp
			.Name = "InitialBeginDate"
			.ColumnName = "INITIAL_BEGIN_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Initial Begin Date"
			.Description = "Initial Begin Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(InitialBeginDateProp)

		Dim CycleBeginDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		CycleBeginDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		' Captions can be shorter than names: this shows as "Begin Date" and the cycle end date as
		' "End Date".
		With CycleBeginDateProp
			.Name = "CycleBeginDate"
			.ColumnName = "CYCLE_BEGIN_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Begin Date"
			.Description = "Cycle Begin Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(CycleBeginDateProp)

		Dim CycleEndDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		CycleEndDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		With CycleEndDateProp
			.Name = "CycleEndDate"
			.ColumnName = "CYCLE_END_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "End Date"
			.Description = "Cycle End Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(CycleEndDateProp)

		Dim GraceDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		GraceDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		With GraceDateProp
			.Name = "GraceDate"
			.ColumnName = "GRACE_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Grace Date"
			.Description = "Grace Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(GraceDateProp)

		Dim LineStatusDescrProp As CALNENIX.API.Core.StringValuePropertyInfo
		LineStatusDescrProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Line and fulfillment status descriptions are text columns of up to 50 characters; the
		' matching codes are separate Code properties further down.
		With LineStatusDescrProp
			.Name = "LineStatusDescr"
			.ColumnName = "LINE_STATUS_DESCR"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Line Status Descr"
			.Description = "Line Status Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(LineStatusDescrProp)

		Dim FulfillStatusDescrProp As CALNENIX.API.Core.StringValuePropertyInfo
		FulfillStatusDescrProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With FulfillStatusDescrProp
			.Name = "FulfillStatusDescr"
			.ColumnName = "FULFILL_STATUS_DESCR"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Fulfill Status Descr"
			.Description = "Fulfill Status Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(FulfillStatusDescrProp)

		Dim ShipMasterCustomerIdProp As CALNENIX.API.Core.StringValuePropertyInfo
		ShipMasterCustomerIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Required ship-to customer ID, formatted like CustomerHouseholdId: length from
		' CustomerIDLength, uppercase, left-padded with "0".
		With ShipMasterCustomerIdProp
			.Name = "ShipMasterCustomerId"
			.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Ship-To ID"
			.Description = "Ship Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(ShipMasterCustomerIdProp)

		Dim ShipSubCustomerIdProp As CALNENIX.API.Core.IntegerValuePropertyInfo
		ShipSubCustomerIdProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
		' Required sub ID limited to -999 through 999, the same bounds used for the order line
		' number; the corporate sub ID below starts at 0 instead.
		With ShipSubCustomerIdProp
			.Name = "ShipSubCustomerId"
			.ColumnName = "SHIP_SUB_CUSTOMER_ID"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Sub ID"
			.Description = "Ship Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(ShipSubCustomerIdProp)

		Dim OrganizationIdProp As CALNENIX.API.Core.StringValuePropertyInfo
		OrganizationIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Organization and organization unit IDs are both required, uppercased and at most 8
		' characters, sharing the ORG type reference.
		With OrganizationIdProp
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Organization"
			.Description = "Organization Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "ORG"
		End With
		oSchema.Add(OrganizationIdProp)

		Dim OrganizationUnitIdProp As CALNENIX.API.Core.StringValuePropertyInfo
		OrganizationUnitIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With OrganizationUnitIdProp
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Org Unit"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "ORG"
		End With
		oSchema.Add(OrganizationUnitIdProp)

		Dim OrderNumberProp As CALNENIX.API.Core.StringValuePropertyInfo
		OrderNumberProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' First key part (KeyPosition 1) and one of the two values Fill filters on; at most 10
		' characters, left-padded with "0" and with padding prefix "1".
		With OrderNumberProp
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Order Number"
			.Description = "Order Number"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			.MaxLength = 10
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = "1"
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "ORDER_NO"
		End With
		oSchema.Add(OrderNumberProp)

		Dim OrderLineNumberProp As CALNENIX.API.Core.IntegerValuePropertyInfo
		OrderLineNumberProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
		' Second key part (KeyPosition 2) and the other Fill filter value, bounded to -999 through
		' 999.
		With OrderLineNumberProp
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Line"
			.Description = "Order Line Number"
			.IsValueType = True
			.KeyPosition = 2
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "numeric"
		End With
		oSchema.Add(OrderLineNumberProp)

		Dim OrderDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		OrderDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		With OrderDateProp
			.Name = "OrderDate"
			.ColumnName = "ORDER_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Order Date"
			.Description = "Order Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(OrderDateProp)

		Dim ProductIdProp As CALNENIX.API.Core.LongValuePropertyInfo
		ProductIdProp = New CALNENIX.API.Core.LongValuePropertyInfo
		' Bounds are twelve-digit values; these literals are too large for Integer, so VB types
		' them as Long, matching the Int64 property type.
		With ProductIdProp
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(System.Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Product Id"
			.Description = "Product Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(ProductIdProp)

		Dim ProductCodeProp As CALNENIX.API.Core.StringValuePropertyInfo
		ProductCodeProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Product code and parent product are each required text of up to 24 characters using the
		' PRODUCT_CODE type reference.
		With ProductCodeProp
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Product Code"
			.Description = "Product"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "PRODUCT_CODE"
		End With
		oSchema.Add(ProductCodeProp)

		Dim ParentProductProp As CALNENIX.API.Core.StringValuePropertyInfo
		ParentProductProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With ParentProductProp
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Parent Product"
			.Description = "Parent Product"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "PRODUCT_CODE"
		End With
		oSchema.Add(ParentProductProp)

		Dim PrimaryLevelFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
		PrimaryLevelFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With PrimaryLevelFlagProp
			.Name = "PrimaryLevelFlag"
			.ColumnName = "PRIMARYLEVELFLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Primary Level Flag"
			.Description = "Primarylevelflag"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(PrimaryLevelFlagProp)

		Dim CorporateMasterCustomerIDProp As CALNENIX.API.Core.StringValuePropertyInfo
		CorporateMasterCustomerIDProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Not required, unlike the ship-to ID; it is one half of the key that links to
		' CorporateCustomer below, so an empty value is allowed by that relationship's MinOccurs
		' of 0.
		With CorporateMasterCustomerIDProp
			.Name = "CorporateMasterCustomerID"
			.ColumnName = "CORP_MAST_CUST_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Corporate Master Customer ID"
			.Description = "Corp Master Customer Id"
			.IsValueType = True
			.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(CorporateMasterCustomerIDProp)

		Dim CorporateSubCustomerIDProp As CALNENIX.API.Core.IntegerValuePropertyInfo
		CorporateSubCustomerIDProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
		' Paired with CorporateMasterCustomerID to reach the corporate customer; range 0 through
		' 999, so negative sub IDs fall outside it here.
		With CorporateSubCustomerIDProp
			.Name = "CorporateSubCustomerID"
			.ColumnName = "CORP_SUB_CUST_ID"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Corporate Sub Customer ID"
			.Description = "Corp Sub Customer Id"
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(CorporateSubCustomerIDProp)

		Dim CorpNameProp As CALNENIX.API.Core.StringValuePropertyInfo
		CorpNameProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With CorpNameProp
			.Name = "CorpName"
			.ColumnName = "CORP_NAME"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Corp Name"
			.Description = "Corp Name"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(CorpNameProp)

		' Associate class code, its description and the status description are optional varchar
		' text of 24, 50 and 50 characters.
		Dim AssociateClassCodeProp As CALNENIX.API.Core.StringValuePropertyInfo
		AssociateClassCodeProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With AssociateClassCodeProp
			.Name = "AssociateClassCode"
			.ColumnName = "ASSOCIATE_CLASS_CODE"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Associate Class Code"
			.Description = "Associate Class"
			.IsValueType = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(AssociateClassCodeProp)

		Dim DonationFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
		DonationFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With DonationFlagProp
			.Name = "DonationFlag"
			.ColumnName = "DONATION_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Donation"
			.Description = "Donation"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(DonationFlagProp)

		Dim AssociateClassDescrProp As CALNENIX.API.Core.StringValuePropertyInfo
		AssociateClassDescrProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With AssociateClassDescrProp
			.Name = "AssociateClassDescr"
			.ColumnName = "ASSOCIATE_CLASS_DESC"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Associate Class Descr"
			.Description = "Associate Class Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(AssociateClassDescrProp)

		Dim AssociateStatusDescrProp As CALNENIX.API.Core.StringValuePropertyInfo
		AssociateStatusDescrProp = New CALNENIX.API.Core.StringValuePropertyInfo
		With AssociateStatusDescrProp
			.Name = "AssociateStatusDescr"
			.ColumnName = "ASSOCIATE_STATUS_DESC"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Associate Status Descr"
			.Description = "Associate Status Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "varchar"
		End With
		oSchema.Add(AssociateStatusDescrProp)

		Dim AssociateStatusDateProp As CALNENIX.API.Core.DateValuePropertyInfo
		AssociateStatusDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
		With AssociateStatusDateProp
			.Name = "AssociateStatusDate"
			.ColumnName = "ASSOCIATE_STATUS_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Associate Status Date"
			.Description = "Associate Status Date"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(AssociateStatusDateProp)

		Dim IncludeInMemberCountsFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
		IncludeInMemberCountsFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With IncludeInMemberCountsFlagProp
			.Name = "IncludeInMemberCountsFlag"
			.ColumnName = "INCLUDE_IN_MEMBER_COUNTS_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Include In Member Counts Flag"
			.Description = "Include In Member Counts"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(IncludeInMemberCountsFlagProp)

		Dim CurrencyCodeProp As CALNENIX.API.Core.StringValuePropertyInfo
		CurrencyCodeProp = New CALNENIX.API.Core.StringValuePropertyInfo
		' Currency code is uppercased and capped at 24 characters, with an empty description.
		With CurrencyCodeProp
			.Name = "CurrencyCode"
			.ColumnName = "CURRENCY_CODE"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "CurrencyCode"
			.Description = ""
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CODE_CODE"
		End With
		oSchema.Add(CurrencyCodeProp)

		Dim IsAssociateFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
		IsAssociateFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
		' The only property in this schema with an explicit DefaultValue, set to False.
		With IsAssociateFlagProp
			.Name = "IsAssociateFlag"
			.ColumnName = "IS_ASSOCIATE_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Is Associate"
			.Description = ""
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(IsAssociateFlagProp)

		Dim LineStatusCodeProp As CALNENIX.API.Core.CodePropertyInfo
		' Code properties carry an AppCode value instead of a plain type, and the "Type" parameter
		' names the code list they draw from, here LINE_STATUS; they set no ColumnName-derived
		' length or TypeRef.
		LineStatusCodeProp = New CALNENIX.API.Core.CodePropertyInfo
		With LineStatusCodeProp
			.Name = "LineStatusCode"
			.ColumnName = "LINE_STATUS_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Line Status"
			.Description = "Line Status"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "LINE_STATUS", False))
		End With
		oSchema.Add(LineStatusCodeProp)

		Dim FulfillStatusCodeProp As CALNENIX.API.Core.CodePropertyInfo
		FulfillStatusCodeProp = New CALNENIX.API.Core.CodePropertyInfo
		' Same pattern as LineStatusCode, drawing codes from FULFILL_STATUS; required.
		With FulfillStatusCodeProp
			.Name = "FulfillStatusCode"
			.ColumnName = "FULFILL_STATUS_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Fulfill Status"
			.Description = "Fulfill Status"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FULFILL_STATUS", False))
		End With
		oSchema.Add(FulfillStatusCodeProp)

		Dim RecordTypeCodeProp As CALNENIX.API.Core.CodePropertyInfo
		RecordTypeCodeProp = New CALNENIX.API.Core.CodePropertyInfo
		' Same pattern again with the RECORD_TYPE code list; required.
		With RecordTypeCodeProp
			.Name = "RecordTypeCode"
			.ColumnName = "RECORD_TYPE_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Record Type"
			.Description = "Record Type"
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RECORD_TYPE", False))
		End With
		oSchema.Add(RecordTypeCodeProp)

		Dim CorporateCustomerProp As CALNENIX.API.Core.ListPropertyInfo
		' Not a column: it has no ColumnName and IsValueType is False, describing a link to a
		' customer in an ICustomers collection with at most one match (MinOccurs 0, MaxOccurs 1).
		CorporateCustomerProp = New CALNENIX.API.Core.ListPropertyInfo
		With CorporateCustomerProp
			.Name = "CorporateCustomer"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
			.Caption = "CorporateCustomer"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' The link is a two-part key matching CorporateMasterCustomerID to MasterCustomerId
			' and CorporateSubCustomerID to SubCustomerId; the left-hand names must stay equal to
			' the property names defined above or the relationship no longer refers to them.
			.Relationship.Add(New CALNENIX.API.Core.RelationshipPair( _
					"CorporateMasterCustomerID", _
					"MasterCustomerId", _
					True, _
					CALNENIX.Enumerations.ValuePropogationFlags.UpOnly))
			.Relationship.Add(New CALNENIX.API.Core.RelationshipPair( _
					"CorporateSubCustomerID", _
					"SubCustomerId", _
					True, _
					CALNENIX.Enumerations.ValuePropogationFlags.UpOnly))
			' Declares the link as a foreign key relationship, with this row holding the key
			' values of the target customer.
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ForeignKey
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
		End With
		oSchema.Add(CorporateCustomerProp)


		'Add Schema
		Me.Schemas.Add(oSchema)

	End Sub
'''<exclude />
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
	
	' A shared function cannot use the instance _ItemType, so the item interface is resolved to
	' its concrete type again through the same application mapping used in InitializeClass.
	Dim _type As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView))
	
	' FlattenHierarchy with Static and Public finds a public shared PropertyDescriptors declared
	' on the item type or inherited from one of its base types.
	Dim m As System.Reflection.MethodInfo = _type.GetMethod("PropertyDescriptors", _
		System.Reflection.BindingFlags.FlattenHierarchy Or _
		System.Reflection.BindingFlags.Static Or _
		System.Reflection.BindingFlags.Public)
	
	' When the item type offers no such function, the standard type descriptor supplies the
	' properties instead.
	If m Is Nothing Then
		Return TypeDescriptor.GetProperties(_type)
	Else
		' Invoked as a shared method with no arguments; the result must be a
		' PropertyDescriptorCollection, or the CType conversion raises an exception.
		Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End If
	
End Function

End Class
End Namespace
