' Holds a typed, data-bindable list of subscription issue fulfillment records built on
' BusinessObjectCollection. InitializeClass fixes the list and item interfaces and resolves their
' concrete API types at run time. InitializeSchema then builds one Schema that maps the
' SUB_ISSUE_FULFILLMENT table's columns, code lookups and related sub-collections, and it reads
' _ListInterface, so it relies on InitializeClass having run first. The typed members narrow base
' collection calls to the ISubscriptionIssueFulfillment interface. Fill(Long) narrows the filter
' to one fulfillment ID before filling, and the shared PropertyDescriptors gives binding code the
' item type's descriptors without needing an instance.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
''' <summary>
''' A collection of SubscriptionIssueFulfillment objects.
''' </summary>
<Serializable()> _
<Description("A collection of SubscriptionIssueFulfillment objects.")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class SubscriptionIssueFulfillments
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments

#Region " Class Factory "

	''' <summary>
	''' Parameterless constructor; each of the four constructors only forwards its arguments to the
	''' matching BusinessObjectCollection constructor and adds no logic of its own.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organization and organization unit pair to the base unchanged; the schema limits
	''' the OrganizationId and OrganizationUnitId columns to 8 characters each.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Forwards a collection name and a parent business object to the base constructor without
	''' inspecting either.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' The (SerializationInfo, StreamingContext) signature is the one .NET serialization looks for
	''' when deserializing a type that supplies custom serialization; it pairs with the Serializable
	''' attribute on the class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Initialize Class "

	''' <summary>
	''' Sets the collection's identity and type metadata: a default name, the namespace enumeration,
	''' and the list and item interfaces together with the concrete types registered for them.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		' The default name is applied only when Name is empty, so a name already present, such as
		' "Fulfillments", is left as it is.
		If Me.Name.Length = 0 Then Me.Name = "SubscriptionIssueFulfillments"
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SubscriptionInfo
		' _ListInterface must be set before InitializeSchema runs, because that method takes the
		' schema name from its FullName.
		Me._ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
		' App.GetAPITypeForInterface maps an interface to a concrete type, so the list and item
		' types are resolved at run time instead of being named in this class.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		' PropertyDescriptors resolves this same item interface on its own, so both paths arrive
		' at the same concrete item type.
		Me._ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

	End Sub

	''' <summary>
	''' Builds one Schema describing each column, code lookup and related sub-collection of an issue
	''' fulfillment. Each block creates a fresh property info, fills it through a With block on its
	''' concrete type and adds it, and the finished schema is registered only at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		' pi and clpi are reused for every property, but each block assigns a new instance before
		' setting any fields, so no settings carry over from one property to the next.
		Dim schema As CALNENIX.API.Core.ISchema
		Dim pi As CALNENIX.API.Core.IPropertyInfo
		Dim clpi As CALNENIX.API.Core.IListPropertyInfo

		schema = New CALNENIX.API.Core.Schema
		' The schema name is the full name of the list interface, for example
		' CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments; if _ListInterface were
		' still Nothing, reading FullName would throw a NullReferenceException.
		schema.Name = Me._ListInterface.FullName
		schema.ItemCaption = "Subscription Issue Fulfillment"
		' TableName combined with each property's ColumnName maps the properties onto the
		' SUB_ISSUE_FULFILLMENT table, which DatabaseObjectType marks as a table.
		schema.TableName = "SUB_ISSUE_FULFILLMENT"
		schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

		' Base Properties
		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		' The CType gives the With block the LongValuePropertyInfo members while pi stays declared
		' as IPropertyInfo; every block below follows the same pattern with its own concrete type.
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "SubIssueFulfillmentId"
			.ColumnName = "SUB_ISSUE_FULFILLMENT_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Issue Fulfillment ID"
			.Description = "This value property displays the subscription issue fulfillment ID."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 makes SubIssueFulfillmentId the first key part, and no other property
			' in this schema sets KeyPosition. The AuditStatistics relationship joins on this same
			' column.
			.KeyPosition = 1
			.MinValue = 0
			' 999999999999 is twelve nines, so this ID runs from 0 up to a twelve-digit maximum.
			' Every NUMERIC_ID column here shares that upper bound, and some of them also allow
			' the matching negative bound.
			.MaxValue = 999999999999
			' Every property in this schema is marked ReadOnly, including the code and list
			' properties.
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Product ID"
			.Description = "This value property displays the product ID."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "IssueSeq"
			.ColumnName = "ISSUE_SEQ"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Issue Sequence"
			.Description = "This value property displays the issue sequence."
			.IsValueType = True
			.IsRequired = True
			' Unlike ProductId, the issue and supplement sequences accept negative values down to
			' -999999999999, so a sequence of -1 is within range.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "SupplementSeq"
			.ColumnName = "SUPPLEMENT_SEQ"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Supp Sequence"
			.Description = "This value property displays the supplement sequence."
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			' Organization and org unit IDs are capped at 8 characters, use the Hybrid
			' capitalization rule and share the ORG type reference.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Hybrid
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Hybrid
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Parent Product"
			.Description = "This value property displays the parent product."
			.IsValueType = True
			.IsRequired = True
			' ParentProduct and ProductCode share the PRODUCT_CODE type reference and a
			' 24-character limit, and both are flagged for advanced search.
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "PRODUCT_CODE"
			.IsAvailableforAdvancedSearch = True
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Product Code"
			.Description = "This value property displays the product code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "PRODUCT_CODE"
			.IsAvailableforAdvancedSearch = True
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Customer ID"
			.Description = "This value property displays the customer ID."
			.IsValueType = True
			.IsRequired = True
			' The customer ID length is not fixed here; it is read from
			' ApplicationRuntimeParameters.CustomerIDLength each time the schema is built and
			' converted with CInt.
			.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
			.Capitalization = CapitalizationRuleEnum.Hybrid
			' Customer IDs are configured for left padding with the character 0 and an empty
			' prefix; OrderNumber below uses the same direction and character but a prefix of "1".
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "CUSTOMER_ID"
			.IsAvailableforAdvancedSearch = True
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.IntegerValuePropertyInfo)
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Sub ID"
			.Description = "This value property displays the subcustomer ID."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			' SubCustomerId is an Integer limited to 0 through 999, three digits, while the Long
			' ID columns allow twelve digits.
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "SUB_SEQUENCE"
			.IsAvailableforAdvancedSearch = True
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "CustomerAddressId"
			.ColumnName = "CUS_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Address ID"
			.Description = "This value property displays the customer's address ID."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Subsystem"
			.Description = "This value property displays the subsystem."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 4
			.Capitalization = CapitalizationRuleEnum.Hybrid
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Order Number"
			.Description = "This value property displays the order number."
			.IsValueType = True
			' OrderNumber and OrderLineNumber do not set IsRequired, unlike most columns here.
			' Together they form the key of the OrderInfo relationship.
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORDER_NO"
			.IsAvailableforAdvancedSearch = True
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.IntegerValuePropertyInfo)
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Line"
			.Description = "This value property displays the order line number."
			.IsValueType = True
			' Order line numbers range from -999 to 999 and use the lower-case numeric type
			' reference.
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "numeric"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "FulfilledQuantity"
			.ColumnName = "FULFILLED_QTY"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Fulfilled Quantity"
			.Description = "This value prooperty displays the fulfilled quantity."
			.IsValueType = True
			.IsRequired = True
			' Fulfilled quantity uses ten-digit limits, -9999999999 to 9999999999, which is two
			' digits narrower than the ID columns.
			.MinValue = -9999999999
			.MaxValue = 9999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "QUANTITY"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.DateValuePropertyInfo)
			.Name = "FulfillDate"
			.ColumnName = "FULFILL_DATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Fulfill Date"
			.Description = "This value property displays the fulfill date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "RevenueRecogTransaction"
			.ColumnName = "REVENUE_RECOG_TXN"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Revenue Recog Txn"
			.Description = "This value property displays the revenue recognition transaction."
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.DecimalValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.DecimalValuePropertyInfo)
			.Name = "RevenueAmount"
			.ColumnName = "REVENUE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Revenue Amount"
			.Description = "This value property displays the revenue amount."
			.IsValueType = True
			' The D suffix makes these Decimal literals. The bounds allow 13 integer digits and 2
			' decimal places, so a value such as 1234.56 is within range while 0.001 carries more
			' decimals than the bound shows.
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "AMOUNT"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "ReportingJobId"
			.ColumnName = "TRS_JOB_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Job"
			.Description = "This value property displays the reporting job ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			' ReportingJobId maps to the TRS_JOB_ID column even though its property name differs,
			' and its range starts at 0.
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Hybrid
			.AccessModifier = AccessModifiers.ReadOnly
			' AddedBy is required and capped at 20 characters, while AddedOn below does not set
			' IsRequired.
			.TypeRef = "USER_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.DateValuePropertyInfo)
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
		schema.Add(pi)

		pi = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.DateValuePropertyInfo)
			.Name = "IssueDate"
			.ColumnName = "ISSUE_DATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Issue Date"
			.Description = "This value property displays the issue date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.LongValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.LongValuePropertyInfo)
			.Name = "OrderAddressHistoryId"
			.ColumnName = "ORDER_ADDRESS_HISTORY_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Address History ID"
			.Description = "This value property displays the order address history ID."
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.BooleanValuePropertyInfo)
			.Name = "PrintEditionFlag"
			.ColumnName = "PRINT_EDITION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Print Edition"
			.Description = "PrintEditionFlag when Y indicates if the fulfilled product is a print edition"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "YES_NO"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.BooleanValuePropertyInfo)
			.Name = "DigitalEditionFlag"
			.ColumnName = "DIGITAL_EDITION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Digital Edition"
			.Description = "DigitalEditionFlag when Y indicates if the fulfilled product is a digital edition"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "YES_NO"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "DigitalSubscriberEmailAddress"
			.ColumnName = "DIGITAL_SUBSCRIBER_EMAIL_ADDRESS"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Digital Subscriber Email Address"
			.Description = "DigitalSubscriberEmailAddress of the digital edition subscriber"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			' The email address sets no MaxLength and borrows the COMMENTS_SHORT type reference.
			.TypeRef = "COMMENTS_SHORT"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.CodePropertyInfo
		With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
			' Code properties are typed as AppCode and identify their code table through
			' Parameters rather than a TypeRef. Each of the first four passes Subsystem SUB plus a
			' Type that names its table, here ADDRESS_TYPE.
			.Name = "AddressTypeCode"
			.ColumnName = "ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Address Type"
			.Description = "This code property displays the Address Type code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			' Every CodeParameter in this schema passes False as its third argument.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.CodePropertyInfo
		With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "SubRateStructure"
			.ColumnName = "SUB_RATE_STRUCTURE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Rate Structure"
			.Description = "This code property displays the Rate Structure."
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SUB_RATE_STRUCTURE", False))
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.CodePropertyInfo
		With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "SubRateCode"
			.ColumnName = "SUB_RATE_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Rate Code"
			.Description = "This code property displays the Rate Code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SUB_RATE", False))
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.CodePropertyInfo
		With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "IssueFulfillTypeCode"
			.ColumnName = "ISSUE_FULFILL_TYPE_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Issue Fulfill Type"
			.Description = "This code property displays the Issue Fulfillment Type code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ISSUE_FULFILL_TYPE", False))
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.CodePropertyInfo
		With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "TransferPrintDigitalCode"
			.ColumnName = "TRANSFER_PRINT_DIGITAL_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Transfer Print Digital Code"
			.Description = "TransferPrintDigitalCode indicates if the edition is transfered to an allternate edtion"
			.AccessModifier = AccessModifiers.ReadOnly
			' TransferPrintDigitalCode passes only a TYPE parameter with no Subsystem, does not
			' set IsRequired, and defaults to N.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "TRANSFER_PRINT_DIGITAL", False))
			.DefaultValue = "N"
		End With
		schema.Add(pi)

		' List properties describe related collections rather than columns. Each one names the
		' item interface as Type and the collection interface as TargetCollectionInterface, and
		' all of them allow zero or one related item (MinOccurs 0, MaxOccurs 1).
		clpi = New CALNENIX.API.Core.ListPropertyInfo
		With CType(clpi, CALNENIX.API.Core.ListPropertyInfo)
			.Name = "AuditStatistics"
			.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.SubCollection
			.Caption = ""
			.Description = "This list property displays the audit statistics."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' AuditStatistics is the only Composition in this schema, and its
			' SubIssueFulfillmentId pair is flagged to propagate the parent's value to the child.
			.Relationship.Add(New Core.RelationshipPair("SubIssueFulfillmentId", "SubIssueFulfillmentId", True, ValuePropogationFlags.PropogateParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.Composition
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(clpi)

		clpi = New CALNENIX.API.Core.ListPropertyInfo
		With CType(clpi, CALNENIX.API.Core.ListPropertyInfo)
			.Name = "IssueInfo"
			.Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.SubCollection
			.Caption = "IssueInfo"
			.Description = "This list property displays information about the issue."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' IssueInfo matches a subscription issue on three keys together, ProductId, IssueSeq
			' and IssueDate, as an Association with no value propagation.
			.Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.Add(New Core.RelationshipPair("IssueSeq", "IssueSeq", True, ValuePropogationFlags.None))
			.Relationship.Add(New Core.RelationshipPair("IssueDate", "IssueDate", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(clpi)

		clpi = New CALNENIX.API.Core.ListPropertyInfo
		With CType(clpi, CALNENIX.API.Core.ListPropertyInfo)
			.Name = "AddressInfo"
			.Type = GetType(CALNENIX.API.OrderInfo.IOrderAddressHistory)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.SubCollection
			.Caption = "AddressInfo"
			.Description = "This list property displays information about the address."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderAddressHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' AddressInfo links through the single OrderAddressHistoryId column to the order
			' address history collection.
			.Relationship.Add(New Core.RelationshipPair("OrderAddressHistoryId", "OrderAddressHistoryId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(clpi)

		clpi = New CALNENIX.API.Core.ListPropertyInfo
		With CType(clpi, CALNENIX.API.Core.ListPropertyInfo)
			.Name = "OrderInfo"
			.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.SubCollection
			.Caption = "OrderInfo"
			.Description = "This list property displays information about the order."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' OrderInfo matches order details on order number and line number together, so two
			' fulfillments on the same order but on different lines relate to different detail
			' rows.
			.Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(clpi)

		clpi = New CALNENIX.API.Core.ListPropertyInfo
		With CType(clpi, CALNENIX.API.Core.ListPropertyInfo)
			.Name = "CustomerInfo"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.SubCollection
			.Caption = "Customer Info"
			.Description = "This list property displays information about the customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' CustomerInfo is an Association, yet both of its key pairs propagate from parent to
			' child, whereas the other associations use None.
			.Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateParentToChild))
			.Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(clpi)

		' OrderNoFromOrderEntry and IsLineCancelled set no ColumnName or TypeRef, unlike the
		' table-backed properties above; the description calls the first of them transient.
		pi = New CALNENIX.API.Core.StringValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.StringValuePropertyInfo)
			.Name = "OrderNoFromOrderEntry"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "OrderNoFromOrderEntry"
			.Description = "This transient property displays the order number that is called from the order entry."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.DefaultValue = "Nothing"
		End With
		schema.Add(pi)

		pi = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With CType(pi, CALNENIX.API.Core.BooleanValuePropertyInfo)
			.Name = "IsLineCancelled"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Is Line Cancelled"
			.Description = "This Property Determines whether Line is Cancelled or not."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
		End With
		schema.Add(pi)

		' The schema is added to Schemas only once every property is in place, and each run of
		' this method adds one new schema.
		Me.Schemas.Add(schema)

	End Sub

	''' <summary>
	''' Shared, so callers can get the item's property descriptors without an instance. It resolves
	''' the concrete item type and prefers that type's own public static PropertyDescriptors method
	''' over reflection-based defaults.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		Dim APIType As Type
		Dim method As System.Reflection.MethodInfo

		APIType = App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment))
		' FlattenHierarchy lets GetMethod also find a public static PropertyDescriptors that is
		' declared on a base class of the item type.
		method = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

		If method Is Nothing Then
			' When no such method exists, TypeDescriptor.GetProperties reads the descriptors from
			' the type's own metadata.
			Return TypeDescriptor.GetProperties(APIType)
		Else
			' Invoke receives Nothing as its target because the method is static, and Nothing as
			' its arguments, so only a parameterless method fits. The result is cast to
			' PropertyDescriptorCollection.
			Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

	End Function

#End Region

#Region " Enhanced Typed List Members "

	''' <summary>
	''' Typed indexer: an index outside 0 to Count - 1 returns Nothing instead of throwing, so with
	''' three items both nIndex 3 and nIndex -1 give Nothing.
	''' </summary>
	Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.Item
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' The base item is converted to the fulfillment interface with CType before it is
				' returned.
				Return CType(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Replaces the current filter criteria with a single SubIssueFulfillmentId match and then runs
	''' the parameterless Fill. It is Overridable, so a derived class can change this step.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal SubIssueFulfillmentId As Long) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.Fill
		' The filter is reset before the criterion is added, so the Fill that follows runs with
		' this ID as the only criterion set here.
		Me.Filter.Reset()
		' The filter takes text, so the ID is converted with CStr; for example, 42 becomes "42".
		Me.Filter.Add("SubIssueFulfillmentId", CStr(SubIssueFulfillmentId))
		Me.Fill()
	End Sub

	''' <summary>
	''' Returns Count - 1 as read after the base Add, so adding to a list of 4 items returns 4.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment) As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.Add
		' DirectCast needs the object to also implement IBusinessObject; if it does not, an
		' InvalidCastException is thrown at run time.
		MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
		Return Me.Count - 1
	End Function

	Public Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.AddNew
		' Delegates to the base AddNew and only narrows its result to the fulfillment interface.
		Return CType(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)
	End Function

	''' <summary>
	''' Gets a new business object from BaseCreateNew and marks it with IsNewObjectFlag before
	''' returning it typed. Unlike Add and AddNew, this method makes no add call.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.CreateNew
		Dim bo As CALNENIX.API.Core.IBusinessObject
		bo = MyBase.BaseCreateNew()
		bo.IsNewObjectFlag = True
		Return CType(bo, CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)
	End Function

	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments.Remove
		' Applies the same IBusinessObject conversion as Add before handing the item to the base
		' Remove.
		MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub

#End Region

End Class
End Namespace
