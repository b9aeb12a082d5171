' Defines a typed collection of customer order batch credit card view records on top of
' BusinessObjectCollection. InitializeClass sets the default name and namespace and resolves the
' list and item interfaces to concrete types through App. InitializeSchema describes the columns
' of a database view, including their keys, lengths, capitalization and code lookups. Fill
' replaces the filter with eight criteria and then hands loading to the base Fill, while the
' indexer, Add, AddNew, CreateNew and Remove wrap base members with interface casts.
' PropertyDescriptors works without an instance, using reflection on the resolved item type.
Option Explicit On

Imports CALNENIX.API.Core

Namespace CustomerInfo

'''<summary>
''' Represents a ICustomerOrderBatchCreditCardViewList list
'''</summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Customer Order Batch Credit Card View objects")> _
Public Class CustomerOrderBatchCreditCardViewList
	Inherits BusinessObjectCollection
	Implements API.CustomerInfo.ICustomerOrderBatchCreditCardViewList


#Region "Constructors"

	''' <summary>
	''' Parameterless constructor that passes straight to the base with no extra setup.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Hands the organization and organization unit ids to the base constructor, and all handling
	''' of them is left to the base.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' A non-empty Name supplied here is not overwritten, because InitializeClass assigns the
	''' default name only when Name has length zero.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor needed for the Serializable class, since the formatter calls
	''' this signature to rebuild the collection from SerializationInfo.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the collection's identity and resolves its list and item types, which the schema and
	''' the typed members below depend on.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		If Name.Length = 0 Then Name = "CustomerOrderBatchCreditCardViewList"
		CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo

		' InitializeSchema names its schema from _ListInterface.FullName, so the schema name
		' follows whatever interface is stored here.
		_ListInterface = GetType(API.CustomerInfo.ICustomerOrderBatchCreditCardViewList)
		_ListType = App.GetAPITypeForInterface(_ListInterface)

		' The item type is resolved from the interface at run time rather than referenced
		' directly, and PropertyDescriptors repeats the same lookup on its own because it is
		' Shared.
		_ItemInterface = GetType(API.CustomerInfo.ICustomerOrderBatchCreditCardView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)

	End Sub

#End Region

#Region "Array Indexers"

	''' <summary>
	''' Shadows the base indexer to return the typed interface, and gives Nothing instead of
	''' throwing when the index is out of range. With three items, indexes 0 to 2 return items,
	''' while -1 or 3 return Nothing. The non-short-circuit And is harmless here because both
	''' comparisons are plain integer tests.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerOrderBatchCreditCardView
		Get
			If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerOrderBatchCreditCardView) Else Return Nothing
		End Get
	End Property

#End Region

#Region "Fill"
	''' <summary>
	''' The eight arguments match key positions 1 to 8 of the schema in order, from OrganizationId
	''' to CurrencyCode, so a single Fill call narrows the view by its full key. Every argument is
	''' added even when it is empty or zero.
	''' </summary>
	Public Overridable Shadows Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer, Batch As String, CustomerCreditCardProfileId As Int64, ReceiptTypeCode As String, CurrencyCode As String)
		' The filter is reset before the criteria are added, so values from an earlier Fill call
		' are not combined with these.
		Filter.Reset()
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("MasterCustomerId", MasterCustomerId)
		Filter.Add("SubCustomerId", SubCustomerId)
		Filter.Add("Batch", Batch)
		Filter.Add("CustomerCreditCardProfileId", CustomerCreditCardProfileId)
		Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
		Filter.Add("CurrencyCode", CurrencyCode)
		' Reading the view is left to the base Fill, which runs with the filter built above.
		MyBase.Fill()
	End Sub
#End Region

#Region "Add, Remove, AddNew, CreateNew"
	''' <summary>
	''' Returns Count - 1 after the base Add, which is the new item's index when the item is
	''' appended at the end. For example, adding to a list of 2 items gives Count 3 and returns 2.
	''' </summary>
	Public Shadows Function Add(Item As API.CustomerInfo.ICustomerOrderBatchCreditCardView) As Integer
		MyBase.Add(Item)
		Return Count - 1
	End Function

	''' <summary>
	''' The base AddNew result is cast to the item interface, and an object of another type would
	''' make DirectCast throw.
	''' </summary>
	Public Shadows Function AddNew() As API.CustomerInfo.ICustomerOrderBatchCreditCardView
		Return DirectCast(MyBase.AddNew(), API.CustomerInfo.ICustomerOrderBatchCreditCardView)
	End Function

	''' <summary>
	''' Builds an item through BaseCreateNew and marks it as new, but nothing here calls Add, so the
	''' item is not placed in this list by this method.
	''' </summary>
	Public Shadows Function CreateNew() As API.CustomerInfo.ICustomerOrderBatchCreditCardView
		Dim Item As IBusinessObject = BaseCreateNew()
		Item.IsNewObjectFlag = True
		Return DirectCast(Item, API.CustomerInfo.ICustomerOrderBatchCreditCardView)
	End Function

	''' <summary>
	''' Typed wrapper so callers pass the item interface, with removal itself done by the base.
	''' </summary>
	Public Shadows Sub Remove(Item As API.CustomerInfo.ICustomerOrderBatchCreditCardView)
		MyBase.Remove(Item)
	End Sub
#End Region

#Region "Schema"
	''' <summary>
	''' Builds the schema for the view object and registers it on the collection.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		Dim Schema As ISchema = New Schema
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Customer Order Batch Credit Card View"
		Schema.TableName = "CUS_ORDER_BATCH_CREDIT_CARD_VW"
		' The flag is assigned as the string "False" rather than a Boolean value.
		Schema.UsePrimarySearchGroup = "False"

		' Marks the source as a view instead of a table.
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

		With Schema
			' OrganizationId and OrganizationUnitId are key positions 1 and 2, required, at most 8
			' characters and upper-cased.
			.Add(New StringValuePropertyInfo With {.Name = "OrganizationId", .ColumnName = "ORG_ID", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Organization Id", .Description = "Organization Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 8, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "ORG"})
			.Add(New StringValuePropertyInfo With {.Name = "OrganizationUnitId", .ColumnName = "ORG_UNIT_ID", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Organization Unit Id", .Description = "Organization Unit Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 8, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "ORG"})
			' MaxLength comes from App.ApplicationRuntimeParameters.CustomerIDLength when the
			' schema is built, and the id is left-padded with the character 0 and given no prefix.
			.Add(New StringValuePropertyInfo With {.Name = "MasterCustomerId", .ColumnName = "MASTER_CUSTOMER_ID", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Master Customer Id", .Description = "Master Customer Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 3, .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left, .PaddingCharacter = "0"c, .PaddingPrefix = "", .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "CUSTOMER_ID"})
			' SubCustomerId is key 4 and is limited to the range 0 to 999.
			.Add(New IntegerValuePropertyInfo With {.Name = "SubCustomerId", .ColumnName = "SUB_CUSTOMER_ID", .Type = GetType(Integer), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Sub Customer Id", .Description = "Sub Customer Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 4, .MinValue = 0, .MaxValue = 999, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "SUB_SEQUENCE"})
			.Add(New StringValuePropertyInfo With {.Name = "Batch", .ColumnName = "BATCH", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Batch", .Description = "Batch", .IsValueType = True, .IsRequired = True, .KeyPosition = 5, .MaxLength = 10, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "BATCH_ID"})
			' CustomerCreditCardProfileId is key 6 but, unlike keys 1 to 5, is not marked
			' required.
			.Add(New LongValuePropertyInfo With {.Name = "CustomerCreditCardProfileId", .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID", .Type = GetType(Int64), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Customer Credit Card Profile Id", .Description = "Customer Credit Card Profile Id", .IsValueType = True, .KeyPosition = 6, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "NUMERIC_ID"})
			' Date.Today.Date is evaluated once when InitializeSchema runs, so the default is the
			' date on which the schema was built, not the date each item is created.
			.Add(New DateValuePropertyInfo With {.Name = "ProfileDate", .ColumnName = "PROFILE_DATE", .Type = GetType(Date), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Profile Date", .Description = "Profile Date", .IsValueType = True, .IsRequired = True, .DefaultValue = Date.Today.Date, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "datetime"})
			.Add(New StringValuePropertyInfo With {.Name = "MerchantId", .ColumnName = "MERCHANT_ID", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Merchant Id", .Description = "Merchant Id", .IsValueType = True, .IsRequired = True, .MaxLength = 30, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "varchar"})
			' The caption "Card Reference" differs from the description "CC Reference".
			.Add(New StringValuePropertyInfo With {.Name = "CCReference", .ColumnName = "CC_REFERENCE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Card Reference", .Description = "CC Reference", .IsValueType = True, .IsRequired = True, .MaxLength = 50, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "CREDIT_CARD_NUMBER"})
			.Add(New DateValuePropertyInfo With {.Name = "CCExpirationDate", .ColumnName = "CC_EXPIRATION_DATE", .Type = GetType(Date), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Expiration Date", .Description = "CC Expiration Date", .IsValueType = True, .IsRequired = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "datetime"})
			.Add(New StringValuePropertyInfo With {.Name = "PartialCCAccountNumber", .ColumnName = "PARTIAL_CC_ACCT_NO", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Partial CC Account Number", .Description = "Partial CC Account Number", .IsValueType = True, .IsRequired = True, .MaxLength = 19, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "varchar"})
			.Add(New StringValuePropertyInfo With {.Name = "CCName", .ColumnName = "CC_NAME", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Name", .Description = "CC Name", .IsValueType = True, .IsRequired = True, .MaxLength = 80, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "FULL_NAME"})
			.Add(New StringValuePropertyInfo With {.Name = "CCAddress1", .ColumnName = "CC_ADDRESS_1", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Address 1", .Description = "CC Address 1", .IsValueType = True, .MaxLength = 80, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "ADDRESS_LINE"})
			.Add(New StringValuePropertyInfo With {.Name = "CCCity", .ColumnName = "CC_CITY", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC City", .Description = "CC City", .IsValueType = True, .MaxLength = 40, .Capitalization = Enumerations.CapitalizationRuleEnum.CapitalCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "ADDRESS_CITY"})
			.Add(New StringValuePropertyInfo With {.Name = "CCState", .ColumnName = "CC_STATE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC State", .Description = "CC State", .IsValueType = True, .MaxLength = 40, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "STATE_CODE"})
			.Add(New StringValuePropertyInfo With {.Name = "CCPostalCode", .ColumnName = "CC_POSTAL_CODE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Postal", .Description = "CC Postal", .IsValueType = True, .MaxLength = 15, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "POSTAL_CODE"})
			.Add(New StringValuePropertyInfo With {.Name = "CCCountryCode", .ColumnName = "CC_COUNTRY_CODE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Country", .Description = "CC Country", .IsValueType = True, .MaxLength = 5, .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "COUNTRY_CODE"})
			.Add(New DateValuePropertyInfo With {.Name = "CCStartDate", .ColumnName = "CC_START_DATE", .Type = GetType(Date), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Start Date", .Description = "CC Start Date", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "datetime"})
			' The issuer number is stored as a Decimal limited to the range -99999 to 99999.
			.Add(New DecimalValuePropertyInfo With {.Name = "CCIssuerNumber", .ColumnName = "CC_ISSUER_NO", .Type = GetType(Decimal), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "CC Issuer Number", .Description = "CC Issuer Number", .IsValueType = True, .MinValue = -99999, .MaxValue = 99999, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "numeric"})
			.Add(New StringValuePropertyInfo With {.Name = "CreditCardType", .ColumnName = "CREDIT_CARD_TYPE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Credit Card Type", .Description = "Credit Card Type", .IsValueType = True, .MaxLength = 8000, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "varchar"})
			.Add(New BooleanValuePropertyInfo With {.Name = "UsedInOrder", .ColumnName = "USED_IN_ORDER", .Type = GetType(Boolean), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Used In Order", .Description = "Used In Order", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "varchar"})
			' CurrencyCode is key position 8, skipping 7, which the ReceiptTypeCode code property
			' takes below, and it is not marked required.
			.Add(New StringValuePropertyInfo With {.Name = "CurrencyCode", .ColumnName = "CURRENCY_CODE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Currency Code", .Description = "CurrencyCode", .IsValueType = True, .KeyPosition = 8, .MaxLength = 3, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "CURRENCY"})
			.Add(New StringValuePropertyInfo With {.Name = "ExpDate", .ColumnName = "EXP_DATE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Exp. Date", .Description = "Exp Date", .IsValueType = True, .MaxLength = 8000, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "varchar"})
			.Add(New StringValuePropertyInfo With {.Name = "ReceiptTypeDescription", .ColumnName = "RECEIPT_TYPE_DESCRIPTION", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Receipt Type Description", .Description = "ReceiptTypeDescription", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed, .TypeRef = "MEDIUM_DESCRIPTION"})
			' PaymentHandler is a required code property of type AppCode, filtered by the fixed
			' parameters Type and Subsystem.
			Dim PaymentHandlerProperty As New CodePropertyInfo With {.Name = "PaymentHandler", .ColumnName = "PAYMENT_HANDLER", .IsValueType = True, .PropertyType = Enumerations.PropertyTypeEnum.Code, .Type = GetType(AppCode), .Caption = "Payment Handler", .Description = "Payment Handler", .IsRequired = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed}
			PaymentHandlerProperty.Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
			PaymentHandlerProperty.Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
			.Add(PaymentHandlerProperty)
			' ReceiptTypeCode is key position 7, and its values come from ReceiptTypeList rather
			' than a plain column type.
			Dim ReceiptTypeCodeProperty As New CodePropertyInfo With {.Name = "ReceiptTypeCode", .ColumnName = "RECEIPT_TYPE_CODE", .IsValueType = True, .PropertyType = Enumerations.PropertyTypeEnum.Code, .Type = GetType(ReceiptTypeList), .Caption = "Receipt Type", .Description = "Receipt Type", .KeyPosition = 7, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed}
			' The two parameters flagged True pass the names ORG_ID and ORG_UNIT_ID, which match
			' the column names of key positions 1 and 2. The parameters flagged False pass fixed
			' values such as Y.
			ReceiptTypeCodeProperty.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
			ReceiptTypeCodeProperty.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
			ReceiptTypeCodeProperty.Parameters.Add(New CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
			ReceiptTypeCodeProperty.Parameters.Add(New CodeParameter("ACTIVE_FLAG", "Y", False))
			.Add(ReceiptTypeCodeProperty)
			' Unlike every other property, AllowEditProperties has no ColumnName.
			.Add(New StringValuePropertyInfo With {.Name = "AllowEditProperties", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.ValueType, .Caption = "Allow Edit", .Description = "AllowEditProperties", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.PublicNotKeyed})
		End With

		' The schema takes effect only once it is added to Schemas, after all of its properties
		' have been added.
		Schemas.Add(Schema)

	End Sub

	''' <summary>
	''' Shared, so it works without an instance by resolving the concrete item type through App. It
	''' then looks for a public static PropertyDescriptors method, including inherited ones because
	''' of FlattenHierarchy.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

		Dim InternalType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerOrderBatchCreditCardView))
		Dim TypeMethod As Reflection.MethodInfo = InternalType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

		' When the item type has no such method, the descriptors that TypeDescriptor reports for
		' the type are returned instead.
		If TypeMethod Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(InternalType)
		Else
			' Invoke is called with no target and no arguments because the method is static and
			' takes no parameters, and the DirectCast throws if it returns any other type.
			Return DirectCast(TypeMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If

	End Function
#End Region

End Class

End Namespace
