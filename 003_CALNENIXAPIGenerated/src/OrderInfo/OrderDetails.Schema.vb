' Builds the metadata that maps one order line onto its table and onto the records related to it.
' InitializeSchema creates a single Schema, names it after the list interface, points it at
' ORDER_DETAIL, and then adds one property-info object per column. Each column object is filled
' inside its own With block and added once it is complete. ListPropertyInfo entries come after the
' columns and refer back to them by repeating their Name strings in RelationshipPair objects. The
' finished schema is registered on Me.Schemas only as the very last step.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

Partial Public Class OrderDetails

	''' <summary>
	''' Builds the schema of the ORDER_DETAIL table: the mapped properties of OrderDetail, keyed by OrderNumber and OrderLineNumber, and
	''' the child and lookup lists related to it through those keys.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' A new Schema is created on each call and stays local until the final Schemas.Add, so
		' everything added below becomes part of one schema object. Anything added after that last
		' line would not be covered by it.
		Dim objSchema As ISchema = New Schema
		' FullName includes the namespace, so a type Foo in namespace A.B yields "A.B.Foo". The
		' schema is therefore identified by the interface type held in _ListInterface rather than
		' by the table name set two lines down. Moving or renaming that interface changes the
		' schema name.
		objSchema.Name = Me._ListInterface.FullName
		' ItemCaption is the singular label for one row. The Caption set on each property below is
		' separate text and does not derive from it.
		objSchema.ItemCaption = "Order Detail"
		' Every ColumnName given to a value property below names a column of this table. The list
		' properties further down set no ColumnName and instead point at other collections.
		objSchema.TableName = "ORDER_DETAIL"
		' Marks the target as a table, so the column names below refer to stored table columns and
		' not to a view or procedure result.
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " OrderNumber Property Definition "
		' StringValuePropertyInfo is the holder used for text columns. The fields set here
		' (length, capitalization, padding, TypeRef) are the ones that vary between the text
		' columns of this schema.
		Dim objOrderNumber As New StringValuePropertyInfo
		With objOrderNumber
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Number"
			.Description = "This value property displays the Order Number."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			' Twelve characters is the declared width of the first key part. The
			' OriginalOrderNumber column, which points at another line's OrderNumber through a
			' relationship below, declares only 10.
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objOrderNumber)
#End Region

#Region " OrderLineNumber Property Definition "
		' The second key part is an Integer. Most child lists below join on the pair
		' ("OrderNumber", "OrderLineNumber") in that order, matching KeyPosition 1 then 2.
		Dim objOrderLineNumber As New IntegerValuePropertyInfo
		With objOrderLineNumber
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Line Number"
			.Description = "This value property displays the Order Line Number."
			.IsValueType = True
			.IsRequired = True
			' The relationship pairs below repeat the strings "OrderNumber" and "OrderLineNumber"
			' literally. A change to either Name here must be repeated in each of those pairs, or
			' the joins will name a property that no longer exists.
			.KeyPosition = 2
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objOrderLineNumber)
#End Region

#Region " OrderDate Property Definition "
		' Date columns in this schema use DateValuePropertyInfo with Type DateTime. Most also
		' carry TypeRef "datetime", but this one is optional, unlike AddedOn further down.
		Dim objOrderDate As New DateValuePropertyInfo
		With objOrderDate
			.Name = "OrderDate"
			.ColumnName = "ORDER_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Date"
			.Description = "This value property displays the order date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objOrderDate)
#End Region

#Region " ProductId Property Definition "
		' ProductId is a Long because its MaxValue of 999999999999 is far above the Integer limit
		' of 2147483647. The Product lookup near the end joins on this value alone.
		Dim objProductId As New LongValuePropertyInfo
		With objProductId
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Id"
			.Description = "This value property displays the Product Id."
			.IsValueType = True
			.IsRequired = True
			' The lower bound is 0, so -1 falls outside the declared range here. PackageProductId
			' below shares the same upper bound but allows values down to -999999999999.
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objProductId)
#End Region

#Region " OrganizationId Property Definition "
		' OrganizationId and OrganizationUnitId together scope most of the code lookups below,
		' including coupon, market, list, key, fund, campaign, appeal, discount and media lookups.
		' Each of those pairs both of them with a code column.
		Dim objOrganizationId As New StringValuePropertyInfo
		With objOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			' Eight characters, the same width and TypeRef "ORG" as OrganizationUnitId. It is not
			' marked required, even though the organization-scoped lookups below include it in
			' their keys.
			.MaxLength = 8
			' Declares the Uppercase capitalization rule, which is shared with OrganizationUnitId.
			' The lookup keys built from these two columns are therefore declared with the same
			' casing rule on both halves.
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationId)
#End Region

#Region " OrganizationUnitId Property Definition "
		' Same shape as OrganizationId: 8 characters, Uppercase, TypeRef "ORG". The two are always
		' paired, in this order, in the relationship pairs below.
		Dim objOrganizationUnitId As New StringValuePropertyInfo
		With objOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationUnitId)
#End Region

#Region " ParentProduct Property Definition "
		' ParentProduct shares width 24 and TypeRef "PRODUCT_CODE" with ProductCode. The
		' AdvertisingMedia list below maps this column, not ProductCode or AdvertisingMediaCode,
		' onto the target's MediaCode.
		Dim objParentProduct As New StringValuePropertyInfo
		With objParentProduct
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Parent Product"
			.Description = "This value property displays the parent product."
			.IsValueType = True
			' One of the few value properties marked IsRequired. The others include the two key
			' parts, ProductId, ProductCode, Subsystem, OrderQuantity and the AddedBy/AddedOn
			' audit pair.
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(objParentProduct)
#End Region

#Region " ProductCode Property Definition "
		' Same declared width and TypeRef as ParentProduct. Unlike ParentProduct, no relationship
		' in this schema joins on ProductCode.
		Dim objProductCode As New StringValuePropertyInfo
		With objProductCode
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Code"
			.Description = "This value property displays the product code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(objProductCode)
#End Region

#Region " Subsystem Property Definition "
		' Subsystem is required, limited to 4 characters, and declared with Capitalization None,
		' unlike the Uppercase organization columns. Several code properties below pass the string
		' "Subsystem" as the value of their first CodeParameter. That string is this property's
		' Name.
		Dim objSubsystem As New StringValuePropertyInfo
		With objSubsystem
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Subsystem"
			.Description = "This value property displays the subsystem name."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 4
			' Capitalization is set explicitly to None here. Most other text columns in this
			' schema either leave it unset or choose Uppercase.
			.Capitalization = CapitalizationRuleEnum.None
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		objSchema.Add(objSubsystem)
#End Region

#Region " ProductTypeCode Property Definition "
		' Code properties use CodePropertyInfo with Type AppCode and PropertyType AppCodeType.
		' They set no MaxLength or TypeRef. They also set IsValueType True, like the plain value
		' columns. Their allowed values come from the two CodeParameters added at the end of the
		' block.
		Dim objProductTypeCode As New CodePropertyInfo
		With objProductTypeCode
			.Name = "ProductTypeCode"
			.ColumnName = "PRODUCT_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Product Type Code"
			.Description = "This code property displays the Product Type code."
			.AccessModifier = AccessModifiers.ReadWrite
			' The first argument names the parameter. The second is the value "Subsystem", which
			' matches this schema's Subsystem property Name, and the third is True. Code
			' properties that instead hard-code a subsystem literal such as "ORD" pass False, so
			' the third argument separates the two forms.
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			' The Type parameter is always a literal code-type string with False. PRODUCT_TYPE
			' selects which code type this column draws from within the subsystem chosen by the
			' line above.
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
		End With
		objSchema.Add(objProductTypeCode)
#End Region

#Region " RelatedLineNumber Property Definition "
		' Integer column with TypeRef "numeric" and no declared range. No relationship below joins
		' on it, unlike OriginalOrderLineNumber.
		Dim objRelatedLineNumber As New IntegerValuePropertyInfo
		With objRelatedLineNumber
			.Name = "RelatedLineNumber"
			.ColumnName = "RELATED_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Related Line Number"
			.Description = "Related Line Number"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objRelatedLineNumber)
#End Region

#Region " OriginalOrderLineNumber Property Definition "
		' Paired with OriginalOrderNumber in the OriginalOrderDetail lookup. There the two map
		' onto OrderNumber and OrderLineNumber of another order detail, so together they point at
		' a different row of this same table.
		Dim objOriginalOrderLineNumber As New IntegerValuePropertyInfo
		With objOriginalOrderLineNumber
			.Name = "OriginalOrderLineNumber"
			.ColumnName = "ORIGINAL_ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Order Line Number"
			.Description = "This value property displays the original order line number."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objOriginalOrderLineNumber)
#End Region

#Region " LineLevel Property Definition "
		' Plain Integer with TypeRef "numeric". No range, default or required flag is declared.
		Dim objLineLevel As New IntegerValuePropertyInfo
		With objLineLevel
			.Name = "LineLevel"
			.ColumnName = "LINE_LEVEL"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Line Level"
			.Description = "Line Level"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objLineLevel)
#End Region

#Region " InvoiceNumber Property Definition "
		' InvoiceNumber is 10 characters with a padding rule. Its PaddingDirection is
		' PrependShiftChars, its pad character is "0", and its prefix is empty.
		Dim objInvoiceNumber As New StringValuePropertyInfo
		With objInvoiceNumber
			.Name = "InvoiceNumber"
			.ColumnName = "INVOICE_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Invoice Number"
			.Description = "This value property displays the invoice number."
			.IsValueType = True
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
			' CChar turns the one-character string "0" into a Char, since PaddingCharacter takes a
			' Char. SolicitorMasterCustomer below does the same with CType("0", System.Char).
			.PaddingCharacter = CChar("0")
			' The empty prefix is the only padding difference from OriginalOrderNumber, which uses
			' the same direction and pad character but the prefix "1".
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "INVOICE_NO"
		End With
		objSchema.Add(objInvoiceNumber)
#End Region

#Region " InvoiceDate Property Definition "
		' Optional date with TypeRef "datetime", like most of the date columns in this schema.
		Dim objInvoiceDate As New DateValuePropertyInfo
		With objInvoiceDate
			.Name = "InvoiceDate"
			.ColumnName = "INVOICE_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Invoice Date"
			.Description = "This value property displays the invoice date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objInvoiceDate)
#End Region

#Region " Batch Property Definition "
		' Ten-character batch code with TypeRef "BATCH_ID". It uses CapitalizationRuleEnum.Upper,
		' as CourseCode does, where most other capitalized columns here use Uppercase.
		Dim objBatch As New StringValuePropertyInfo
		With objBatch
			.Name = "Batch"
			.ColumnName = "BATCH"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Batch"
			.Description = "This value property displays the batch."
			.IsValueType = True
			.MaxLength = 10
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "BATCH_ID"
		End With
		objSchema.Add(objBatch)
#End Region

#Region " DueDate Property Definition "
		' Optional DateTime with TypeRef "datetime". No ordering against OrderDate or InvoiceDate
		' is declared in this schema.
		Dim objDueDate As New DateValuePropertyInfo
		With objDueDate
			.Name = "DueDate"
			.ColumnName = "DUE_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Due Date"
			.Description = "This value property displays the due date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objDueDate)
#End Region

#Region " PackageFlag Property Definition "
		' Boolean flags are BooleanValuePropertyInfo with DefaultValue False. This one also
		' carries TypeRef "YES_NO", which some flags below set and others omit.
		Dim objPackageFlag As New BooleanValuePropertyInfo
		With objPackageFlag
			.Name = "PackageFlag"
			.ColumnName = "PACKAGE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Package Flag"
			.Description = "This value property allows for the setting of the Package flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPackageFlag)
#End Region

#Region " PackageProductId Property Definition "
		' Same Long type and upper bound as ProductId, but not required and with a negative lower
		' bound. A value of -5 fits this column's range but not ProductId's.
		Dim objPackageProductId As New LongValuePropertyInfo
		With objPackageProductId
			.Name = "PackageProductId"
			.ColumnName = "PACKAGE_PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Package Product Id"
			.Description = "This value property displays the package product ID."
			.IsValueType = True
			' The range is symmetric: -999999999999 to 999999999999. MeetingRoomScheduleMasterId
			' below declares the same bounds.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objPackageProductId)
#End Region

#Region " PricingCurrencyCode Property Definition "
		' Six characters with TypeRef "CURRENCY", the same as CurrencyCode. The CurrencyInfo
		' lookup joins only on CurrencyCode, so it does not follow this pricing currency.
		Dim objPricingCurrencyCode As New StringValuePropertyInfo
		With objPricingCurrencyCode
			.Name = "PricingCurrencyCode"
			.ColumnName = "PRICING_CURRENCY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Pricing Currency Code"
			.Description = "This value property displays the pricing currency code."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CURRENCY"
		End With
		objSchema.Add(objPricingCurrencyCode)
#End Region

#Region " PriceBeginDate Property Definition "
		' Optional DateTime with TypeRef "datetime". No link to the pricing currency or to Xrate
		' is declared here.
		Dim objPriceBeginDate As New DateValuePropertyInfo
		With objPriceBeginDate
			.Name = "PriceBeginDate"
			.ColumnName = "PRICE_BEGIN_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Price Begin Date"
			.Description = "This value property displays the price begin date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objPriceBeginDate)
#End Region

#Region " LineStatusCode Property Definition "
		' LineStatusCode is the only CodePropertyInfo in this schema marked IsRequired. Like
		' ProductTypeCode, it resolves its subsystem from the row's Subsystem property.
		Dim objLineStatusCode As New CodePropertyInfo
		With objLineStatusCode
			.Name = "LineStatusCode"
			.ColumnName = "LINE_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Line Status"
			.Description = "This code property displays the Line Status Code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadWrite
			' The True flag pairs the parameter with the row's Subsystem value, so the code list
			' for the line status depends on that column. LineStatusReasonCode below fixes its
			' subsystem instead.
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
		End With
		objSchema.Add(objLineStatusCode)
#End Region

#Region " LineStatusDate Property Definition "
		' Optional date with TypeRef "datetime". It sits beside LineStatusCode, but no rule in the
		' schema ties the two together.
		Dim objLineStatusDate As New DateValuePropertyInfo
		With objLineStatusDate
			.Name = "LineStatusDate"
			.ColumnName = "LINE_STATUS_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Line Status Date"
			.Description = "This value property displays the line status date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objLineStatusDate)
#End Region

#Region " LineStatusReasonCode Property Definition "
		' Reason codes use the fixed subsystem "ORD" with False. The reason list is therefore not
		' tied to the row's Subsystem column, unlike LineStatusCode above.
		Dim objLineStatusReasonCode As New CodePropertyInfo
		With objLineStatusReasonCode
			.Name = "LineStatusReasonCode"
			.ColumnName = "LINE_STATUS_REASON_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Line Status Reason Code"
			.Description = "This code property displays the Line Status Reason code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "LINE_STATUS_REASON", False))
		End With
		objSchema.Add(objLineStatusReasonCode)
#End Region

#Region " PayPriority Property Definition "
		' Integer range -9 to 99. Both 99 and -9 are accepted, while 100 and -10 fall outside.
		Dim objPayPriority As New IntegerValuePropertyInfo
		With objPayPriority
			.Name = "PayPriority"
			.ColumnName = "PAY_PRIORITY"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Pay Priority"
			.Description = "This value property displays the pay priority."
			.IsValueType = True
			.MinValue = -9
			.MaxValue = 99
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objPayPriority)
#End Region

#Region " ShipMasterCustomerId Property Definition "
		' MaxLength is read from App.ApplicationRuntimeParameters.CustomerIDLength each time this
		' method runs, so the declared width follows that runtime setting rather than a constant.
		Dim objShipMasterCustomerId As New StringValuePropertyInfo
		With objShipMasterCustomerId
			.Name = "ShipMasterCustomerId"
			.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Master Customer Id"
			.Description = "This value property displays the ship-to customer's master customer ID."
			.IsValueType = True
			' Required, and the first half of the customer key used by the ShipCustomer and
			' ShipAddressDetailInfo lookups. There it maps to the target's MasterCustomerId.
			.IsRequired = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objShipMasterCustomerId)
#End Region

#Region " ShipSubCustomerId Property Definition "
		' Integer range 0 to 999 with TypeRef "SUB_SEQUENCE". It maps to SubCustomerId in the
		' customer lookups below. SolicitorSubCustomer uses the same TypeRef but allows down to
		' -999.
		Dim objShipSubCustomerId As New IntegerValuePropertyInfo
		With objShipSubCustomerId
			.Name = "ShipSubCustomerId"
			.ColumnName = "SHIP_SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Sub Customer Id"
			.Description = "This value property displays the ship-to customer's sub customer ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objShipSubCustomerId)
#End Region

#Region " ShipAddressId Property Definition "
		' Long with TypeRef "NUMERIC_ID" and no range. ShipAddress joins on this column alone,
		' mapping it to CustomerAddressId. ShipAddressDetailInfo uses it as the third of four
		' pairs.
		Dim objShipAddressId As New LongValuePropertyInfo
		With objShipAddressId
			.Name = "ShipAddressId"
			.ColumnName = "SHIP_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Address ID"
			.Description = "This value property displays the ship-to customer's address ID."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objShipAddressId)
#End Region

#Region " ShipAddressTypeCode Property Definition "
		' Fixed "ORD" subsystem with code type ADDRESS_TYPE, the same pair used by
		' OriginalShipAddressTypeCode. It is the fourth key of ShipAddressDetailInfo, mapped to
		' AddressTypeCode.
		Dim objShipAddressTypeCode As New CodePropertyInfo
		With objShipAddressTypeCode
			.Name = "ShipAddressTypeCode"
			.ColumnName = "SHIP_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ship Address Type Code"
			.Description = "This code property displays the Ship Address Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		objSchema.Add(objShipAddressTypeCode)
#End Region

#Region " AgencyReference Property Definition "
		' Sets no MaxLength or TypeRef, so those keep whatever value a new StringValuePropertyInfo
		' starts with.
		Dim objAgencyReference As New StringValuePropertyInfo
		With objAgencyReference
			.Name = "AgencyReference"
			.ColumnName = "AGENCY_REFERENCE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Agency Reference"
			.Description = "This value property displays the agency reference."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAgencyReference)
#End Region

#Region " FulfillStatusCode Property Definition "
		' Takes its subsystem from the row, like ProductTypeCode and LineStatusCode, with the code
		' type FULFILL_STATUS.
		Dim objFulfillStatusCode As New CodePropertyInfo
		With objFulfillStatusCode
			.Name = "FulfillStatusCode"
			.ColumnName = "FULFILL_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Fulfill Status Code"
			.Description = "This code property displays the Fulfill Status code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
		End With
		objSchema.Add(objFulfillStatusCode)
#End Region

#Region " FulfillDate Property Definition "
		' Optional DateTime with TypeRef "datetime", next to FulfillStatusCode. No dependency
		' between the two is declared.
		Dim objFulfillDate As New DateValuePropertyInfo
		With objFulfillDate
			.Name = "FulfillDate"
			.ColumnName = "FULFILL_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Fulfill Date"
			.Description = "This value property displays the fulfill date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objFulfillDate)
#End Region

#Region " RequestedQuantity Property Definition "
		' A Long with no range, TypeRef or required flag. OrderQuantity below declares all three,
		' so only OrderQuantity carries limits.
		Dim objRequestedQuantity As New LongValuePropertyInfo
		With objRequestedQuantity
			.Name = "RequestedQuantity"
			.ColumnName = "REQUESTED_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Requested Quantity"
			.Description = "This value property displays the requested quantity."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRequestedQuantity)
#End Region

#Region " OrderQuantity Property Definition "
		' OrderQuantity must be a Long because its MaxValue of 9999999999 exceeds the Integer
		' maximum of 2147483647. The lower bound of 0 leaves a quantity of -1 outside the declared
		' range.
		Dim objOrderQuantity As New LongValuePropertyInfo
		With objOrderQuantity
			.Name = "OrderQuantity"
			.ColumnName = "ORDER_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Quantity"
			.Description = "This value property displays the order quantity."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 9999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "QUANTITY"
		End With
		objSchema.Add(objOrderQuantity)
#End Region

#Region " BaseUnitPrice Property Definition "
		' The money columns come in Base and Actual pairs, such as BaseUnitPrice and
		' ActualUnitPrice, and all are Decimal. This schema declares no formula linking the two
		' sides or linking them to Xrate.
		Dim objBaseUnitPrice As New DecimalValuePropertyInfo
		With objBaseUnitPrice
			.Name = "BaseUnitPrice"
			.ColumnName = "BASE_UNIT_PRICE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Unit Price"
			.Description = "This value property displays the base unit price."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRICE"
		End With
		objSchema.Add(objBaseUnitPrice)
#End Region

#Region " BaseUnitPriceTaxable Property Definition "
		' Decimal with no TypeRef, unlike BaseUnitPrice's "PRICE". ActualUnitPriceTaxable below is
		' declared the same way.
		Dim objBaseUnitPriceTaxable As New DecimalValuePropertyInfo
		With objBaseUnitPriceTaxable
			.Name = "BaseUnitPriceTaxable"
			.ColumnName = "BASE_UNIT_PRICE_TAXABLE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Unit Price Taxable"
			.Description = "This value property displays the base unit price taxable."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseUnitPriceTaxable)
#End Region

#Region " BaseUnitDiscount Property Definition "
		' Shares TypeRef "PRICE" with BaseUnitPrice and BaseAdjustment. ActualUnitDiscount sets no
		' TypeRef.
		Dim objBaseUnitDiscount As New DecimalValuePropertyInfo
		With objBaseUnitDiscount
			.Name = "BaseUnitDiscount"
			.ColumnName = "BASE_UNIT_DISCOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Unit Discount"
			.Description = "This value property displays the base unit discount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRICE"
		End With
		objSchema.Add(objBaseUnitDiscount)
#End Region

#Region " BaseExtendedAmount Property Definition "
		' The Caption omits "Base" ("Extended Amount"), while ActualExtendedAmount's Caption keeps
		' its prefix. UI labels therefore do not mirror the property names one to one.
		Dim objBaseExtendedAmount As New DecimalValuePropertyInfo
		With objBaseExtendedAmount
			.Name = "BaseExtendedAmount"
			.ColumnName = "BASE_EXTENDED_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Extended Amount"
			.Description = "This value property displays the extended amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objBaseExtendedAmount)
#End Region

#Region " BaseAdjustment Property Definition "
		' Decimal with TypeRef "PRICE". ActualAdjustment declares no TypeRef.
		Dim objBaseAdjustment As New DecimalValuePropertyInfo
		With objBaseAdjustment
			.Name = "BaseAdjustment"
			.ColumnName = "BASE_ADJUSTMENT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Adjustment"
			.Description = "This value property displays the base adjustment."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRICE"
		End With
		objSchema.Add(objBaseAdjustment)
#End Region

#Region " TaxableFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO". BlockSalesTaxFlag further down is a separate
		' flag with no link to this one declared.
		Dim objTaxableFlag As New BooleanValuePropertyInfo
		With objTaxableFlag
			.Name = "TaxableFlag"
			.ColumnName = "TAXABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Taxable"
			.Description = "Taxable"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objTaxableFlag)
#End Region

#Region " BaseTaxAmount Property Definition "
		' Decimal with TypeRef "AMOUNT". The sales-tax and VAT amount pairs further down are
		' separate columns with no TypeRef.
		Dim objBaseTaxAmount As New DecimalValuePropertyInfo
		With objBaseTaxAmount
			.Name = "BaseTaxAmount"
			.ColumnName = "BASE_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Tax Amount"
			.Description = "This value property displays the base tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objBaseTaxAmount)
#End Region

#Region " ActualTaxAmount Property Definition "
		' Decimal with no TypeRef, unlike BaseTaxAmount.
		Dim objActualTaxAmount As New DecimalValuePropertyInfo
		With objActualTaxAmount
			.Name = "ActualTaxAmount"
			.ColumnName = "ACTUAL_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Tax Amount"
			.Description = "This value property displays the actual tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualTaxAmount)
#End Region

#Region " TaxCategoryCode Property Definition "
		' Fixed "ORD" subsystem with code type TAX_CATEGORY, so the choices do not vary with the
		' row's Subsystem.
		Dim objTaxCategoryCode As New CodePropertyInfo
		With objTaxCategoryCode
			.Name = "TaxCategoryCode"
			.ColumnName = "TAX_CATEGORY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Tax Category"
			.Description = "This code property displays the Tax Category code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "TAX_CATEGORY", False))
		End With
		objSchema.Add(objTaxCategoryCode)
#End Region

#Region " VATCategoryCode Property Definition "
		' VAT_CATEGORY under "ORD". ShippingVatCategoryCode below uses its own code type,
		' SHIPPING_VAT_CATEGORY.
		Dim objVATCategoryCode As New CodePropertyInfo
		With objVATCategoryCode
			.Name = "VATCategoryCode"
			.ColumnName = "VAT_CATEGORY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "VAT Category"
			.Description = "This code property displays the VAT Category Code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "VAT_CATEGORY", False))
		End With
		objSchema.Add(objVATCategoryCode)
#End Region

#Region " VATPct Property Definition "
		' TypeRef "PERCENTAGE" but no range. SalesCommissionPercent and AgencyCommissionPercent
		' use the same TypeRef with bounds 0 to 100.
		Dim objVATPct As New DecimalValuePropertyInfo
		With objVATPct
			.Name = "VATPct"
			.ColumnName = "VAT_PCT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "VAT Percent"
			.Description = "This value property displays the VAT percent."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PERCENTAGE"
		End With
		objSchema.Add(objVATPct)
#End Region

#Region " ProductDiscountId Property Definition "
		' Twelve-character varchar. It is the first pair of the ProductDiscountList lookup, which
		' adds OrganizationId and OrganizationUnitId after it.
		Dim objProductDiscountId As New StringValuePropertyInfo
		With objProductDiscountId
			.Name = "ProductDiscountId"
			.ColumnName = "PRODUCT_DISCOUNT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Discount"
			.Description = "This value property displays the discount ID."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objProductDiscountId)
#End Region

#Region " ShipViaCode Property Definition "
		' Fixed "ORD" subsystem with code type SHIP_VIA.
		Dim objShipViaCode As New CodePropertyInfo
		With objShipViaCode
			.Name = "ShipViaCode"
			.ColumnName = "SHIP_VIA_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ship-Via"
			.Description = "This code property displays the Ship Via code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
		End With
		objSchema.Add(objShipViaCode)
#End Region

#Region " TrackingNumber Property Definition "
		' Declares 8000 characters, the largest MaxLength in this schema, against 500 for
		' Description and 255 for Comments.
		Dim objTrackingNumber As New StringValuePropertyInfo
		With objTrackingNumber
			.Name = "TrackingNumber"
			.ColumnName = "TRACKING_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Tracking Number"
			.Description = "This value property displays the tracking number."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objTrackingNumber)
#End Region

#Region " BaseShipAmount Property Definition "
		' Decimal with no TypeRef. The calculated, free and surcharge ship amounts further down
		' are separate Base/Actual pairs.
		Dim objBaseShipAmount As New DecimalValuePropertyInfo
		With objBaseShipAmount
			.Name = "BaseShipAmount"
			.ColumnName = "BASE_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Ship Amount"
			.Description = "This value property displays the base ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseShipAmount)
#End Region

#Region " ActualShipAmount Property Definition "
		' Actual counterpart of BaseShipAmount, declared the same way, with no TypeRef.
		Dim objActualShipAmount As New DecimalValuePropertyInfo
		With objActualShipAmount
			.Name = "ActualShipAmount"
			.ColumnName = "ACTUAL_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Ship Amount"
			.Description = "This value property displays the actual ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualShipAmount)
#End Region

#Region " BaseTotalAmount Property Definition "
		' Both total columns use TypeRef "AMOUNT". Their Description repeats the caption text.
		Dim objBaseTotalAmount As New DecimalValuePropertyInfo
		With objBaseTotalAmount
			.Name = "BaseTotalAmount"
			.ColumnName = "BASE_TOTAL_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Total Amount"
			.Description = "Base Total Amount"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objBaseTotalAmount)
#End Region

#Region " ActualTotalAmount Property Definition "
		' Same declaration as BaseTotalAmount on the Actual side.
		Dim objActualTotalAmount As New DecimalValuePropertyInfo
		With objActualTotalAmount
			.Name = "ActualTotalAmount"
			.ColumnName = "ACTUAL_TOTAL_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Total Amount"
			.Description = "Actual Total Amount"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objActualTotalAmount)
#End Region

#Region " BaseCancellationAmount Property Definition "
		' Decimal with no TypeRef. Its Actual counterpart is declared further down, among the
		' other Actual columns.
		Dim objBaseCancellationAmount As New DecimalValuePropertyInfo
		With objBaseCancellationAmount
			.Name = "BaseCancellationAmount"
			.ColumnName = "BASE_CANCELLATION_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Cancellation Amount"
			.Description = "This value property displays the base cancellation amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseCancellationAmount)
#End Region

#Region " Xrate Property Definition "
		' Exchange rate stored as Decimal with TypeRef "EXCHANGE_RATE". XrateDate follows, and no
		' relationship uses either column.
		Dim objXrate As New DecimalValuePropertyInfo
		With objXrate
			.Name = "Xrate"
			.ColumnName = "XRATE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exchange Rate"
			.Description = "Exchange Rate"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EXCHANGE_RATE"
		End With
		objSchema.Add(objXrate)
#End Region

#Region " XrateDate Property Definition "
		' Optional DateTime. The Caption "Exchange Date" differs from the property name XrateDate.
		Dim objXrateDate As New DateValuePropertyInfo
		With objXrateDate
			.Name = "XrateDate"
			.ColumnName = "XRATE_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exchange Date"
			.Description = "Exchange Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objXrateDate)
#End Region

#Region " Comments Property Definition "
		' 255 characters with TypeRef "COMMENTS_MEDIUM". CommentsOnInvoiceFlag below is a separate
		' Boolean column.
		Dim objComments As New StringValuePropertyInfo
		With objComments
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Comments"
			.Description = "This value property displays the Comments."
			.IsValueType = True
			.MaxLength = 255
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "COMMENTS_MEDIUM"
		End With
		objSchema.Add(objComments)
#End Region

#Region " CommentsOnInvoiceFlag Property Definition "
		' Defaults to False and sets no TypeRef, unlike the flags that carry "YES_NO".
		Dim objCommentsOnInvoiceFlag As New BooleanValuePropertyInfo
		With objCommentsOnInvoiceFlag
			.Name = "CommentsOnInvoiceFlag"
			.ColumnName = "COMMENTS_ON_INVOICE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Comments On Invoice Flag"
			.Description = "This value property displays the comments on invoice flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCommentsOnInvoiceFlag)
#End Region

#Region " Description Property Definition "
		' 500 characters with TypeRef "PRODUCT_MEDIUM_DESCRIPTION", the second widest text limit
		' after TrackingNumber.
		Dim objDescription As New StringValuePropertyInfo
		With objDescription
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Description"
			.Description = "This value property displays the Description."
			.IsValueType = True
			.MaxLength = 500
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objDescription)
#End Region

#Region " InitialBeginDate Property Definition "
		' Optional DateTime with TypeRef "datetime", the first of a group of begin and end dates.
		Dim objInitialBeginDate As New DateValuePropertyInfo
		With objInitialBeginDate
			.Name = "InitialBeginDate"
			.ColumnName = "INITIAL_BEGIN_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Initial Begin Date"
			.Description = "This value property displays the initial begin date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objInitialBeginDate)
#End Region

#Region " CycleBeginDate Property Definition "
		' Cycle begin and end are independent columns. No rule requiring begin to precede end is
		' declared in this schema.
		Dim objCycleBeginDate As New DateValuePropertyInfo
		With objCycleBeginDate
			.Name = "CycleBeginDate"
			.ColumnName = "CYCLE_BEGIN_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Cycle Begin Date"
			.Description = "This value property displays the cycle begin date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objCycleBeginDate)
#End Region

#Region " CycleEndDate Property Definition "
		' End date of the cycle pair above, with the same declaration.
		Dim objCycleEndDate As New DateValuePropertyInfo
		With objCycleEndDate
			.Name = "CycleEndDate"
			.ColumnName = "CYCLE_END_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Cycle End Date"
			.Description = "This value property displays the cycle end date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objCycleEndDate)
#End Region

#Region " RenewalCreatedFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objRenewalCreatedFlag As New BooleanValuePropertyInfo
		With objRenewalCreatedFlag
			.Name = "RenewalCreatedFlag"
			.ColumnName = "RENEWAL_CREATED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renewal Created Flag"
			.Description = "This value property displays the renewal created flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRenewalCreatedFlag)
#End Region

#Region " RenewalNoticeCount Property Definition "
		' Integer count with no declared range. A negative count is not excluded by anything
		' declared here.
		Dim objRenewalNoticeCount As New IntegerValuePropertyInfo
		With objRenewalNoticeCount
			.Name = "RenewalNoticeCount"
			.ColumnName = "RENEWAL_NOTICE_COUNT"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renewal Notice Count"
			.Description = "This value property displays the renewal notice count."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRenewalNoticeCount)
#End Region

#Region " ARAccount Property Definition "
		' 32 characters with TypeRef "ACCOUNT_NO", shared with PplAccount.
		Dim objARAccount As New StringValuePropertyInfo
		With objARAccount
			.Name = "ARAccount"
			.ColumnName = "AR_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "AR Account"
			.Description = "This value property displays the AR account."
			.IsValueType = True
			.MaxLength = 32
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ACCOUNT_NO"
		End With
		objSchema.Add(objARAccount)
#End Region

#Region " PplAccount Property Definition "
		' Same width and TypeRef as ARAccount. The Caption reads "Prepayment Account".
		Dim objPplAccount As New StringValuePropertyInfo
		With objPplAccount
			.Name = "PplAccount"
			.ColumnName = "PPL_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Prepayment Account"
			.Description = "This value property displays the prepayment account."
			.IsValueType = True
			.MaxLength = 32
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ACCOUNT_NO"
		End With
		objSchema.Add(objPplAccount)
#End Region

#Region " StartIssue Property Definition "
		' Issue and supplement bounds are four Long columns with TypeRef "NUMERIC_ID". No range or
		' start-before-end rule is declared for them.
		Dim objStartIssue As New LongValuePropertyInfo
		With objStartIssue
			.Name = "StartIssue"
			.ColumnName = "START_ISSUE"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Start Issue"
			.Description = "This value property displays the start issue."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objStartIssue)
#End Region

#Region " EndIssue Property Definition "
		' Counterpart of StartIssue, declared the same way.
		Dim objEndIssue As New LongValuePropertyInfo
		With objEndIssue
			.Name = "EndIssue"
			.ColumnName = "END_ISSUE"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "End Issue"
			.Description = "This value property displays the end issue."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objEndIssue)
#End Region

#Region " StartSupplement Property Definition "
		' Supplement start, shaped like StartIssue.
		Dim objStartSupplement As New LongValuePropertyInfo
		With objStartSupplement
			.Name = "StartSupplement"
			.ColumnName = "START_SUPPLEMENT"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Start Supplement"
			.Description = "This value property displays the start supplement."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objStartSupplement)
#End Region

#Region " EndSupplement Property Definition "
		' Supplement end, shaped like EndIssue.
		Dim objEndSupplement As New LongValuePropertyInfo
		With objEndSupplement
			.Name = "EndSupplement"
			.ColumnName = "END_SUPPLEMENT"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "End Supplement"
			.Description = "This value property displays the end supplement."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objEndSupplement)
#End Region

#Region " BackIssuesFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objBackIssuesFlag As New BooleanValuePropertyInfo
		With objBackIssuesFlag
			.Name = "BackIssuesFlag"
			.ColumnName = "BACK_ISSUES_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Back Issues"
			.Description = "This value property allows for the setting of the Back Issue flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objBackIssuesFlag)
#End Region

#Region " RecognitionStatusCode Property Definition "
		' Fixed "ORD" subsystem with code type RECOGNITION_STATUS.
		Dim objRecognitionStatusCode As New CodePropertyInfo
		With objRecognitionStatusCode
			.Name = "RecognitionStatusCode"
			.ColumnName = "RECOGNITION_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Recognition Status Code"
			.Description = "This code property displays the Recognition Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "RECOGNITION_STATUS", False))
		End With
		objSchema.Add(objRecognitionStatusCode)
#End Region

#Region " GraceDate Property Definition "
		' Optional DateTime with TypeRef "datetime".
		Dim objGraceDate As New DateValuePropertyInfo
		With objGraceDate
			.Name = "GraceDate"
			.ColumnName = "GRACE_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Grace Date"
			.Description = "This value property displays the grace date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objGraceDate)
#End Region

#Region " InvoiceMethodCode Property Definition "
		' Fixed "ORD" subsystem with code type INVOICE_METHOD.
		Dim objInvoiceMethodCode As New CodePropertyInfo
		With objInvoiceMethodCode
			.Name = "InvoiceMethodCode"
			.ColumnName = "INVOICE_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Invoice Method Code"
			.Description = "This code property displays the Invoice Method Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "INVOICE_METHOD", False))
		End With
		objSchema.Add(objInvoiceMethodCode)
#End Region

#Region " InvoicePrintDate Property Definition "
		' This invoice date sets no TypeRef, while InvoiceDate sets "datetime". The two date
		' properties are declared differently.
		Dim objInvoicePrintDate As New DateValuePropertyInfo
		With objInvoicePrintDate
			.Name = "InvoicePrintDate"
			.ColumnName = "INVOICE_PRINT_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Invoice Print Date"
			.Description = "This value property displays the invoice print date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objInvoicePrintDate)
#End Region

#Region " InvoicePostedFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objInvoicePostedFlag As New BooleanValuePropertyInfo
		With objInvoicePostedFlag
			.Name = "InvoicePostedFlag"
			.ColumnName = "INVOICE_POSTED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Invoice Posted"
			.Description = "This value property allows for the retrieving of the Invoice Posted Flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objInvoicePostedFlag)
#End Region

#Region " ManualDiscountFlag Property Definition "
		' Defaults to False. ManualDiscountOverrideFlag further down is a distinct column.
		Dim objManualDiscountFlag As New BooleanValuePropertyInfo
		With objManualDiscountFlag
			.Name = "ManualDiscountFlag"
			.ColumnName = "MANUAL_DISCOUNT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Discount Flag"
			.Description = "This value property displays the manual discount flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualDiscountFlag)
#End Region

#Region " ShippingProcessId Property Definition "
		' A Long with no TypeRef or range.
		Dim objShippingProcessId As New LongValuePropertyInfo
		With objShippingProcessId
			.Name = "ShippingProcessId"
			.ColumnName = "SHIPPING_PROCESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Shipping Process ID"
			.Description = "This value property displays the shipping process id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objShippingProcessId)
#End Region

#Region " AlwaysRenewFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objAlwaysRenewFlag As New BooleanValuePropertyInfo
		With objAlwaysRenewFlag
			.Name = "AlwaysRenewFlag"
			.ColumnName = "ALWAYS_RENEW_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Always Renew"
			.Description = "Always Renew"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAlwaysRenewFlag)
#End Region

#Region " RMANumber Property Definition "
		' A Long with no TypeRef or range.
		Dim objRMANumber As New LongValuePropertyInfo
		With objRMANumber
			.Name = "RMANumber"
			.ColumnName = "RMA_NUMBER"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "RMA Number"
			.Description = "This value property displays the rma number."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRMANumber)
#End Region

#Region " ShipDate Property Definition "
		' Optional DateTime with TypeRef "datetime".
		Dim objShipDate As New DateValuePropertyInfo
		With objShipDate
			.Name = "ShipDate"
			.ColumnName = "SHIP_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Date"
			.Description = "This value property displays the shipping date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objShipDate)
#End Region

#Region " ProrateFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objProrateFlag As New BooleanValuePropertyInfo
		With objProrateFlag
			.Name = "ProrateFlag"
			.ColumnName = "PRORATE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Prorate Flag"
			.Description = "This value property displays the prorate flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objProrateFlag)
#End Region

#Region " DuesScheduleId Property Definition "
		' A string with no MaxLength, TypeRef or capitalization set.
		Dim objDuesScheduleId As New StringValuePropertyInfo
		With objDuesScheduleId
			.Name = "DuesScheduleId"
			.ColumnName = "DUES_SCHEDULE_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Dues Schedule ID"
			.Description = "This value property displays the dues schedule id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDuesScheduleId)
#End Region

#Region " Campaign Property Definition "
		' 24 characters, Uppercase, TypeRef "CAMPAIGN_CODE". It is the third key of the
		' CampaignInfo lookup, after the two organization columns.
		Dim objCampaign As New StringValuePropertyInfo
		With objCampaign
			.Name = "Campaign"
			.ColumnName = "CAMPAIGN"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Campaign"
			.Description = "This value property displays the Campaign."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CAMPAIGN_CODE"
		End With
		objSchema.Add(objCampaign)
#End Region

#Region " Fund Property Definition "
		' Same shape as Campaign. It serves as the third key of the FundInfo lookup.
		Dim objFund As New StringValuePropertyInfo
		With objFund
			.Name = "Fund"
			.ColumnName = "FUND"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Fund"
			.Description = "This value property displays the Fund."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "FUND_CODE"
		End With
		objSchema.Add(objFund)
#End Region

#Region " Appeal Property Definition "
		' Same shape again. Both FundRaisingAppeal and AppealInfo use it as their third key.
		Dim objAppeal As New StringValuePropertyInfo
		With objAppeal
			.Name = "Appeal"
			.ColumnName = "APPEAL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Appeal"
			.Description = "This value property displays the Appeal."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "APPEAL_CODE"
		End With
		objSchema.Add(objAppeal)
#End Region

#Region " SolicitorTeam Property Definition "
		' Despite the name, this is a code property rather than a text column. It uses subsystem
		' "ORD" with code type SOLICITOR_TEAM.
		Dim objSolicitorTeam As New CodePropertyInfo
		With objSolicitorTeam
			.Name = "SolicitorTeam"
			.ColumnName = "SOLICITOR_TEAM"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Solicitor Team"
			.Description = "This code property displays the Solicitor Team code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "SOLICITOR_TEAM", False))
		End With
		objSchema.Add(objSolicitorTeam)
#End Region

#Region " SolicitorMasterCustomer Property Definition "
		' The width comes from the runtime CustomerIDLength, as for ShipMasterCustomerId. Unlike
		' that column, this one also declares Left padding with "0" and an empty prefix.
		Dim objSolicitorMasterCustomer As New StringValuePropertyInfo
		With objSolicitorMasterCustomer
			.Name = "SolicitorMasterCustomer"
			.ColumnName = "SOLICITOR_MAST_CUST"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Solicitor Master Customer"
			.Description = "This value property displays the solicitor's customer ID."
			.IsValueType = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			' CType to System.Char does the same conversion as CChar("0") in the InvoiceNumber
			' block, producing the single character '0'.
			.PaddingCharacter = CType("0", System.Char)
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objSolicitorMasterCustomer)
#End Region

#Region " SolicitorSubCustomer Property Definition "
		' Range -999 to 999, wider than ShipSubCustomerId's 0 to 999. A value of -1 fits here but
		' not there.
		Dim objSolicitorSubCustomer As New IntegerValuePropertyInfo
		With objSolicitorSubCustomer
			.Name = "SolicitorSubCustomer"
			.ColumnName = "SOLICITOR_SUB_CUST"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sub ID"
			.Description = "This value property displays the solicitor subcustomer ID."
			.IsValueType = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objSolicitorSubCustomer)
#End Region

#Region " AppealActivityCode Property Definition "
		' The only code property here with subsystem "FND", used with code type APPEAL_ACTIVITY.
		Dim objAppealActivityCode As New CodePropertyInfo
		With objAppealActivityCode
			.Name = "AppealActivityCode"
			.ColumnName = "APPEAL_ACTIVITY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Appeal Activity"
			.Description = "This code property displays the  Appeal Activity codes."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
			.Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))
		End With
		objSchema.Add(objAppealActivityCode)
#End Region

#Region " OriginalShipAddressId Property Definition "
		' Long with no TypeRef. It parallels ShipAddressId, but no relationship joins on this
		' column.
		Dim objOriginalShipAddressId As New LongValuePropertyInfo
		With objOriginalShipAddressId
			.Name = "OriginalShipAddressId"
			.ColumnName = "ORIGINAL_SHIP_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Ship Address ID"
			.Description = "This value property displays the original ship address id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOriginalShipAddressId)
#End Region

#Region " OriginalShipAddressTypeCode Property Definition "
		' Uses the same "ORD"/ADDRESS_TYPE code parameters as ShipAddressTypeCode, so both columns
		' draw from one code list.
		Dim objOriginalShipAddressTypeCode As New CodePropertyInfo
		With objOriginalShipAddressTypeCode
			.Name = "OriginalShipAddressTypeCode"
			.ColumnName = "ORIGINAL_SHIP_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Original Ship Address Type Code"
			.Description = "This code property displays the Original Ship Address Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		objSchema.Add(objOriginalShipAddressTypeCode)
#End Region

#Region " AllowPaymentFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objAllowPaymentFlag As New BooleanValuePropertyInfo
		With objAllowPaymentFlag
			.Name = "AllowPaymentFlag"
			.ColumnName = "ALLOW_PAYMENT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Payment Flag"
			.Description = "Allow Payment Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowPaymentFlag)
#End Region

#Region " ReturnedQuantity Property Definition "
		' A Long with no range. Nothing declared here limits it against OrderQuantity.
		Dim objReturnedQuantity As New LongValuePropertyInfo
		With objReturnedQuantity
			.Name = "ReturnedQuantity"
			.ColumnName = "RETURNED_QUANTITY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Returned Quantity"
			.Description = "This value property displays the returned quantity."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objReturnedQuantity)
#End Region

#Region " RenewToCCFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objRenewToCCFlag As New BooleanValuePropertyInfo
		With objRenewToCCFlag
			.Name = "RenewToCCFlag"
			.ColumnName = "RENEW_TO_CC_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renew To CC Flag"
			.Description = "This value property displays the renew to cc flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRenewToCCFlag)
#End Region

#Region " ManualShipFlag Property Definition "
		' Defaults to False. ManualWarehouseFlag and the other manual flags further down are
		' separate columns.
		Dim objManualShipFlag As New BooleanValuePropertyInfo
		With objManualShipFlag
			.Name = "ManualShipFlag"
			.ColumnName = "MANUAL_SHIP_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Ship Flag"
			.Description = "This value property displays the manual ship flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualShipFlag)
#End Region

#Region " PayFrequencyCode Property Definition "
		' Fixed "ORD" subsystem with code type PAY_FREQUENCY.
		Dim objPayFrequencyCode As New CodePropertyInfo
		With objPayFrequencyCode
			.Name = "PayFrequencyCode"
			.ColumnName = "PAY_FREQUENCY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Pay Frequency"
			.Description = "This code property displays the Pay Frequency code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "PAY_FREQUENCY", False))
		End With
		objSchema.Add(objPayFrequencyCode)
#End Region

#Region " AutoPayMethodCode Property Definition "
		' Fixed "ORD" subsystem with code type AUTO_PAY_METHOD.
		Dim objAutoPayMethodCode As New CodePropertyInfo
		With objAutoPayMethodCode
			.Name = "AutoPayMethodCode"
			.ColumnName = "AUTO_PAY_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Auto Pay Method Code"
			.Description = "Auto Pay Method Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "AUTO_PAY_METHOD", False))
		End With
		objSchema.Add(objAutoPayMethodCode)
#End Region

#Region " AddedBy Property Definition "
		' The property Name differs from the column ADDOPER, so a search by either name alone will
		' miss the other. It is required, up to 20 characters, Uppercase, with TypeRef "USER_ID".
		Dim objAddedBy As New StringValuePropertyInfo
		With objAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objAddedBy)
#End Region

#Region " AddedOn Property Definition "
		' Required audit date stored in ADDDATE. ChangedOn below is the optional counterpart.
		Dim objAddedOn As New DateValuePropertyInfo
		With objAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added On"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAddedOn)
#End Region

#Region " ChangedBy Property Definition "
		' Same shape as AddedBy (MODOPER column, 20 characters, Uppercase) but not required, since
		' only AddedBy and AddedOn are marked required among the audit columns.
		Dim objChangedBy As New StringValuePropertyInfo
		With objChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objChangedBy)
#End Region

#Region " ChangedOn Property Definition "
		' Optional DateTime stored in MODDATE.
		Dim objChangedOn As New DateValuePropertyInfo
		With objChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objChangedOn)
#End Region

#Region " ConcurrencyId Property Definition "
		' Required Long with DefaultValue 0 and range 0 to 9999999. A new row therefore starts at
		' 0, the lowest allowed value, and 10000000 would fall outside the range.
		Dim objConcurrencyId As New LongValuePropertyInfo
		With objConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Concurrency Id"
			.Description = "This value property displays the Concurrency Id."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 9999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objConcurrencyId)
#End Region

#Region " LineTypeCode Property Definition "
		' Takes its subsystem from the row's Subsystem column, with the code type LINE_TYPE.
		Dim objLineTypeCode As New CodePropertyInfo
		With objLineTypeCode
			.Name = "LineTypeCode"
			.ColumnName = "LINE_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Line Type Code"
			.Description = "This code property displays the Line Type code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "LINE_TYPE", False))
		End With
		objSchema.Add(objLineTypeCode)
#End Region

#Region " RenewalDateNextOrder Property Definition "
		' Renewal dates for the next order and for this order are independent DateTime columns.
		Dim objRenewalDateNextOrder As New DateValuePropertyInfo
		With objRenewalDateNextOrder
			.Name = "RenewalDateNextOrder"
			.ColumnName = "RENEWAL_DATE_NEXT_ORDER"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renewal Date Next Order"
			.Description = "This value property displays the renewal date for the next order."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objRenewalDateNextOrder)
#End Region

#Region " RenewalDateThisOrder Property Definition "
		' Counterpart of RenewalDateNextOrder, declared the same way.
		Dim objRenewalDateThisOrder As New DateValuePropertyInfo
		With objRenewalDateThisOrder
			.Name = "RenewalDateThisOrder"
			.ColumnName = "RENEWAL_DATE_THIS_ORDER"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renewal Date This Order"
			.Description = "This value property displays the renewal date for this order."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objRenewalDateThisOrder)
#End Region

#Region " OriginalOrderNumber Property Definition "
		' Ten characters with PrependShiftChars padding, pad character "0" and prefix "1". The
		' OriginalOrderDetail lookup maps it onto the target's OrderNumber, which itself declares
		' 12 characters.
		Dim objOriginalOrderNumber As New StringValuePropertyInfo
		With objOriginalOrderNumber
			.Name = "OriginalOrderNumber"
			.ColumnName = "ORIGINAL_ORDER_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Order Number"
			.Description = "This value property displays the original order number."
			.IsValueType = True
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORDER_NO"
		End With
		objSchema.Add(objOriginalOrderNumber)
#End Region

#Region " DeferredReceiptNumber Property Definition "
		' A Long with TypeRef "NUMERIC_ID". The DeferredReceipts list below joins on the order and
		' line key, not on this number.
		Dim objDeferredReceiptNumber As New LongValuePropertyInfo
		With objDeferredReceiptNumber
			.Name = "DeferredReceiptNumber"
			.ColumnName = "DEFERRED_RECEIPT_NO"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Deferred Receipt Number"
			.Description = "Deferred Receipt Number"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objDeferredReceiptNumber)
#End Region

#Region " DeferredCCAuthorization Property Definition "
		' A string with no MaxLength or TypeRef set.
		Dim objDeferredCCAuthorization As New StringValuePropertyInfo
		With objDeferredCCAuthorization
			.Name = "DeferredCCAuthorization"
			.ColumnName = "DEFERRED_CC_AUTHORIZATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Deferred CC Authorization"
			.Description = "This value property displays the deferred cc authorization."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDeferredCCAuthorization)
#End Region

#Region " DeferredCCAuthExpDate Property Definition "
		' Optional DateTime with TypeRef "datetime". DeferredCCAuthorization above is a separate
		' string.
		Dim objDeferredCCAuthExpDate As New DateValuePropertyInfo
		With objDeferredCCAuthExpDate
			.Name = "DeferredCCAuthExpDate"
			.ColumnName = "DEFERRED_CC_AUTH_EXP_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Deferred CC Auth Exp Date"
			.Description = "This value property displays the deferred credit card's authorization expiration date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objDeferredCCAuthExpDate)
#End Region

#Region " ConfirmationDate Property Definition "
		' Optional DateTime with no TypeRef.
		Dim objConfirmationDate As New DateValuePropertyInfo
		With objConfirmationDate
			.Name = "ConfirmationDate"
			.ColumnName = "CONFIRMATION_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Confirmation Date"
			.Description = "This value property displays the confirmation date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objConfirmationDate)
#End Region

#Region " RecurringCode Property Definition "
		' Fixed "ORD" subsystem with code type RECURRING.
		Dim objRecurringCode As New CodePropertyInfo
		With objRecurringCode
			.Name = "RecurringCode"
			.ColumnName = "RECURRING_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Recurring Code"
			.Description = "This code property displays the Recurring Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "RECURRING", False))
		End With
		objSchema.Add(objRecurringCode)
#End Region

#Region " AttendanceFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objAttendanceFlag As New BooleanValuePropertyInfo
		With objAttendanceFlag
			.Name = "AttendanceFlag"
			.ColumnName = "ATTENDANCE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Attendance Flag"
			.Description = "This value property allows for the setting of the Attendance flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAttendanceFlag)
#End Region

#Region " GradeCode Property Definition "
		' The only code property here with subsystem "TRN", used with code type GRADE.
		Dim objGradeCode As New CodePropertyInfo
		With objGradeCode
			.Name = "GradeCode"
			.ColumnName = "GRADE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Grade"
			.Description = "This code property displays the Grade code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
			.Parameters.Add(New CodeParameter("Type", "GRADE", False))
		End With
		objSchema.Add(objGradeCode)
#End Region

#Region " ExamId Property Definition "
		' A Long with no TypeRef. ExamCode further down is a separate 24-character string, and no
		' relationship links the two.
		Dim objExamId As New LongValuePropertyInfo
		With objExamId
			.Name = "ExamId"
			.ColumnName = "EXAM_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exam ID"
			.Description = "This value property displays the exam id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objExamId)
#End Region

#Region " RevenueDistributionBeginDate Property Definition "
		' Optional DateTime with no TypeRef.
		Dim objRevenueDistributionBeginDate As New DateValuePropertyInfo
		With objRevenueDistributionBeginDate
			.Name = "RevenueDistributionBeginDate"
			.ColumnName = "REVENUE_DISTRIBUTION_BEGIN_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Revenue Distribution Begin Date"
			.Description = "This value property displays the revenue distribution begin date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRevenueDistributionBeginDate)
#End Region

#Region " AgencyUnitDiscount Property Definition "
		' Decimal with TypeRef "PRICE". ActualAgencyUnitDiscount further down declares no TypeRef.
		Dim objAgencyUnitDiscount As New DecimalValuePropertyInfo
		With objAgencyUnitDiscount
			.Name = "AgencyUnitDiscount"
			.ColumnName = "AGENCY_UNIT_DISCOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Agency Unit Discount"
			.Description = "This value property displays the agency unit discount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRICE"
		End With
		objSchema.Add(objAgencyUnitDiscount)
#End Region

#Region " BlockSalesTaxFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objBlockSalesTaxFlag As New BooleanValuePropertyInfo
		With objBlockSalesTaxFlag
			.Name = "BlockSalesTaxFlag"
			.ColumnName = "BLOCK_SALES_TAX_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Block Sales Tax Flag"
			.Description = "This value property displays the block sales tax flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBlockSalesTaxFlag)
#End Region

#Region " LineCompleteFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objLineCompleteFlag As New BooleanValuePropertyInfo
		With objLineCompleteFlag
			.Name = "LineCompleteFlag"
			.ColumnName = "LINE_COMPLETE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Line Complete Flag"
			.Description = "This value property displays the line complete flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objLineCompleteFlag)
#End Region

#Region " AdvertisingMediaCode Property Definition "
		' Stored in the ADV_MEDIA column. The AdvertisingMedia lookup below does not use this
		' column; it joins ParentProduct to MediaCode instead.
		Dim objAdvertisingMediaCode As New StringValuePropertyInfo
		With objAdvertisingMediaCode
			.Name = "AdvertisingMediaCode"
			.ColumnName = "ADV_MEDIA"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertising Media Code"
			.Description = "This value property displays the advertising media code."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAdvertisingMediaCode)
#End Region

#Region " AdvertisingScheduleId Property Definition "
		' Twelve-character varchar. The Caption "Rate Card Schedule" differs from the property
		' name.
		Dim objAdvertisingScheduleId As New StringValuePropertyInfo
		With objAdvertisingScheduleId
			.Name = "AdvertisingScheduleId"
			.ColumnName = "ADV_SCHEDULE_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Rate Card Schedule"
			.Description = "This value property displays the advertising schedule ID."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objAdvertisingScheduleId)
#End Region

#Region " SalesCommissionPercent Property Definition "
		Dim objSalesCommissionPercent As New DecimalValuePropertyInfo
		With objSalesCommissionPercent
			.Name = "SalesCommissionPercent"
			.ColumnName = "SALES_COMMISSION_PCT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sales Commission"
			.Description = "This value property displays the sales commission percent."
			.IsValueType = True
			' Bounded 0 to 100. A value of 100 is accepted, while 100.5 or -1 fall outside.
			.MinValue = 0
			.MaxValue = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PERCENTAGE"
		End With
		objSchema.Add(objSalesCommissionPercent)
#End Region

#Region " CurrencyCode Property Definition "
		' Six characters with TypeRef "CURRENCY". This column is the only key of the CurrencyInfo
		' lookup, mapped to CurrencyCode on the target.
		Dim objCurrencyCode As New StringValuePropertyInfo
		With objCurrencyCode
			.Name = "CurrencyCode"
			.ColumnName = "CURRENCY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Currency"
			.Description = "This value property displays the currency code."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CURRENCY"
		End With
		objSchema.Add(objCurrencyCode)
#End Region

#Region " BinLocation Property Definition "
		' TypeRef "varchar" with no MaxLength.
		Dim objBinLocation As New StringValuePropertyInfo
		With objBinLocation
			.Name = "BinLocation"
			.ColumnName = "BIN_LOCATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bin Location"
			.Description = "This value property displays the bin location."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objBinLocation)
#End Region

#Region " AgencyDiscountPercent Property Definition "
		' Decimal with no range or TypeRef. AgencyCommissionPercent further down is bounded 0 to
		' 100.
		Dim objAgencyDiscountPercent As New DecimalValuePropertyInfo
		With objAgencyDiscountPercent
			.Name = "AgencyDiscountPercent"
			.ColumnName = "AGENCY_DISCOUNT_PCT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Agency Discount Percent"
			.Description = "This value property displays the agency discount percent."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAgencyDiscountPercent)
#End Region

#Region " BaseShipTaxAmount Property Definition "
		' Base/Actual pair for the tax on shipping. Both are Decimal with no TypeRef.
		Dim objBaseShipTaxAmount As New DecimalValuePropertyInfo
		With objBaseShipTaxAmount
			.Name = "BaseShipTaxAmount"
			.ColumnName = "BASE_SHIP_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Ship Tax Amount"
			.Description = "This value property displays the base ship tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseShipTaxAmount)
#End Region

#Region " ActualShipTaxAmount Property Definition "
		' Actual counterpart of BaseShipTaxAmount, declared the same way.
		Dim objActualShipTaxAmount As New DecimalValuePropertyInfo
		With objActualShipTaxAmount
			.Name = "ActualShipTaxAmount"
			.ColumnName = "ACTUAL_SHIP_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Ship Tax Amount"
			.Description = "This value property displays the actual ship tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualShipTaxAmount)
#End Region

#Region " ManualRateOverrideFlag Property Definition "
		' Defaults to False with no TypeRef.
		Dim objManualRateOverrideFlag As New BooleanValuePropertyInfo
		With objManualRateOverrideFlag
			.Name = "ManualRateOverrideFlag"
			.ColumnName = "MANUAL_RATE_OVERRIDE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Rate Override Flag"
			.Description = "This value property displays the manual rate override flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualRateOverrideFlag)
#End Region

#Region " CouponCode Property Definition "
		' 24 characters, Uppercase, TypeRef "CODE_CODE". It is the third key of the Coupon lookup,
		' after the two organization columns.
		Dim objCouponCode As New StringValuePropertyInfo
		With objCouponCode
			.Name = "CouponCode"
			.ColumnName = "COUPON_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Coupon"
			.Description = "This value property displays the coupon code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objCouponCode)
#End Region

#Region " BaseCouponAmount Property Definition "
		' Decimal with TypeRef "AMOUNT". ActualCouponAmount below sets none.
		Dim objBaseCouponAmount As New DecimalValuePropertyInfo
		With objBaseCouponAmount
			.Name = "BaseCouponAmount"
			.ColumnName = "BASE_COUPON_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Coupon Amount"
			.Description = "This value property displays the base coupon amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objBaseCouponAmount)
#End Region

#Region " ActualCouponAmount Property Definition "
		' Actual counterpart of BaseCouponAmount, with no TypeRef.
		Dim objActualCouponAmount As New DecimalValuePropertyInfo
		With objActualCouponAmount
			.Name = "ActualCouponAmount"
			.ColumnName = "ACTUAL_COUPON_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Coupon Amount"
			.Description = "This value property displays the actual coupon amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualCouponAmount)
#End Region

#Region " BaseSalesTaxAmount Property Definition "
		' Base/Actual pair for sales tax. It is declared separately from BaseTaxAmount and the VAT
		' amounts.
		Dim objBaseSalesTaxAmount As New DecimalValuePropertyInfo
		With objBaseSalesTaxAmount
			.Name = "BaseSalesTaxAmount"
			.ColumnName = "BASE_SALES_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Sales Tax Amount"
			.Description = "This value property displays the base sales tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseSalesTaxAmount)
#End Region

#Region " ActualSalesTaxAmount Property Definition "
		' Actual counterpart of BaseSalesTaxAmount.
		Dim objActualSalesTaxAmount As New DecimalValuePropertyInfo
		With objActualSalesTaxAmount
			.Name = "ActualSalesTaxAmount"
			.ColumnName = "ACTUAL_SALES_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Sales Tax Amount"
			.Description = "This value property displays the actual sales tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualSalesTaxAmount)
#End Region

#Region " BaseVatTaxAmount Property Definition "
		' Base/Actual pair for VAT tax. VATPct and VATCategoryCode above are separate columns.
		Dim objBaseVatTaxAmount As New DecimalValuePropertyInfo
		With objBaseVatTaxAmount
			.Name = "BaseVatTaxAmount"
			.ColumnName = "BASE_VAT_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Vat Tax Amount"
			.Description = "This value property displays the base vat tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseVatTaxAmount)
#End Region

#Region " ActualVatTaxAmount Property Definition "
		' Actual counterpart of BaseVatTaxAmount.
		Dim objActualVatTaxAmount As New DecimalValuePropertyInfo
		With objActualVatTaxAmount
			.Name = "ActualVatTaxAmount"
			.ColumnName = "ACTUAL_VAT_TAX_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Vat Tax Amount"
			.Description = "This value property displays the actual vat tax amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualVatTaxAmount)
#End Region

#Region " BaseSpaceCreditAmount Property Definition "
		' Base/Actual pair for space credit. The ExhibitionSpaceCredits list below joins on the
		' order and line key, not on these amounts.
		Dim objBaseSpaceCreditAmount As New DecimalValuePropertyInfo
		With objBaseSpaceCreditAmount
			.Name = "BaseSpaceCreditAmount"
			.ColumnName = "BASE_SPACE_CREDIT_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Space Credit Amount"
			.Description = "This value property displays the base space credit amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseSpaceCreditAmount)
#End Region

#Region " ActualSpaceCreditAmount Property Definition "
		' Actual counterpart of BaseSpaceCreditAmount.
		Dim objActualSpaceCreditAmount As New DecimalValuePropertyInfo
		With objActualSpaceCreditAmount
			.Name = "ActualSpaceCreditAmount"
			.ColumnName = "ACTUAL_SPACE_CREDIT_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Space Credit Amount"
			.Description = "This value property displays the actual space credit amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualSpaceCreditAmount)
#End Region

#Region " BaseTradeForServiceAmount Property Definition "
		' Base/Actual pair of Decimal columns with no TypeRef.
		Dim objBaseTradeForServiceAmount As New DecimalValuePropertyInfo
		With objBaseTradeForServiceAmount
			.Name = "BaseTradeForServiceAmount"
			.ColumnName = "BASE_TRADE_FOR_SERVICE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Trade For Service Amount"
			.Description = "This value property displays the base trade for service amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseTradeForServiceAmount)
#End Region

#Region " ActualTradeForServiceAmount Property Definition "
		' Actual counterpart of BaseTradeForServiceAmount.
		Dim objActualTradeForServiceAmount As New DecimalValuePropertyInfo
		With objActualTradeForServiceAmount
			.Name = "ActualTradeForServiceAmount"
			.ColumnName = "ACTUAL_TRADE_FOR_SERVICE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Trade For Service Amount"
			.Description = "This value property displays the actual trade for service amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualTradeForServiceAmount)
#End Region

#Region " AccountBeginDate Property Definition "
		' Optional DateTime with no TypeRef.
		Dim objAccountBeginDate As New DateValuePropertyInfo
		With objAccountBeginDate
			.Name = "AccountBeginDate"
			.ColumnName = "ACCOUNT_BEGIN_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Account Begin Date"
			.Description = "This value property displays the account begin date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAccountBeginDate)
#End Region

#Region " RateStructure Property Definition "
		' Takes its subsystem from the row, with code type RATE_STRUCTURE. RateCode below follows
		' the same pattern with code type RATE.
		Dim objRateStructure As New CodePropertyInfo
		With objRateStructure
			.Name = "RateStructure"
			.ColumnName = "RATE_STRUCTURE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Rate Structure"
			.Description = "This code property displays the Rate Structure."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
		End With
		objSchema.Add(objRateStructure)
#End Region

#Region " RateCode Property Definition "
		' Resolved against the row's Subsystem, like RateStructure. No dependency between the two
		' codes is declared.
		Dim objRateCode As New CodePropertyInfo
		With objRateCode
			.Name = "RateCode"
			.ColumnName = "RATE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Rate Code"
			.Description = "This code property displays the Rate Code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "RATE", False))
		End With
		objSchema.Add(objRateCode)
#End Region

#Region " MarketCode Property Definition "
		' 24 characters, Uppercase, TypeRef "CODE_CODE". It is the third key of the MarketCodeInfo
		' lookup.
		Dim objMarketCode As New StringValuePropertyInfo
		With objMarketCode
			.Name = "MarketCode"
			.ColumnName = "MARKET_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Market Code"
			.Description = "This value property displays the Market Code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objMarketCode)
#End Region

#Region " ListCode Property Definition "
		' Same shape as MarketCode. It serves as the third key of ListCodeInfo.
		Dim objListCode As New StringValuePropertyInfo
		With objListCode
			.Name = "ListCode"
			.ColumnName = "LIST_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "List Code"
			.Description = "This value property displays the List Code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objListCode)
#End Region

#Region " KeyCode Property Definition "
		' Same shape again. It serves as the third key of KeyCodeInfo.
		Dim objKeyCode As New StringValuePropertyInfo
		With objKeyCode
			.Name = "KeyCode"
			.ColumnName = "KEY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Key Code"
			.Description = "This value property displays the Key Code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objKeyCode)
#End Region

#Region " WarehouseId Property Definition "
		' Declared as a code property with subsystem "ORD" and code type WAREHOUSE_ID, even though
		' its name ends in Id.
		Dim objWarehouseId As New CodePropertyInfo
		With objWarehouseId
			.Name = "WarehouseId"
			.ColumnName = "WAREHOUSE_ID"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Warehouse"
			.Description = "This code property displays the Warehouse code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "WAREHOUSE_ID", False))
		End With
		objSchema.Add(objWarehouseId)
#End Region

#Region " ShippingVatCategoryCode Property Definition "
		' Fixed "ORD" subsystem with its own code type, separate from VATCategoryCode.
		Dim objShippingVatCategoryCode As New CodePropertyInfo
		With objShippingVatCategoryCode
			.Name = "ShippingVatCategoryCode"
			.ColumnName = "SHIPPING_VAT_CATEGORY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Shipping Vat Category Code"
			.Description = "This code property displays the Shipping Vat Category Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "SHIPPING_VAT_CATEGORY", False))
		End With
		objSchema.Add(objShippingVatCategoryCode)
#End Region

#Region " ShippingVatPercentage Property Definition "
		' Decimal with no TypeRef or range, unlike VATPct's "PERCENTAGE".
		Dim objShippingVatPercentage As New DecimalValuePropertyInfo
		With objShippingVatPercentage
			.Name = "ShippingVatPercentage"
			.ColumnName = "SHIPPING_VAT_PERCENTAGE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Shipping Vat Percentage"
			.Description = "This value property displays the shipping vat percentage."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objShippingVatPercentage)
#End Region

#Region " TransferFromOrderLineNumber Property Definition "
		' The four transfer columns pair a string order with an Integer line. None of them sets a
		' MaxLength or TypeRef, and no relationship joins on them.
		Dim objTransferFromOrderLineNumber As New IntegerValuePropertyInfo
		With objTransferFromOrderLineNumber
			.Name = "TransferFromOrderLineNumber"
			.ColumnName = "TRANSFER_FROM_ORDER_LINE_NUMBER"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transfer From Order Line Number"
			.Description = "This value property displays the transfer from order line number."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTransferFromOrderLineNumber)
#End Region

#Region " TransferFromOrder Property Definition "
		' Transfer source order as a string with no declared width.
		Dim objTransferFromOrder As New StringValuePropertyInfo
		With objTransferFromOrder
			.Name = "TransferFromOrder"
			.ColumnName = "TRANSFER_FROM_ORDER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transfer From Order"
			.Description = "This value property displays the transfer from order."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTransferFromOrder)
#End Region

#Region " TransferToOrder Property Definition "
		' Transfer target order, declared like TransferFromOrder.
		Dim objTransferToOrder As New StringValuePropertyInfo
		With objTransferToOrder
			.Name = "TransferToOrder"
			.ColumnName = "TRANSFER_TO_ORDER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transfer To Order"
			.Description = "This value property displays the transfer to order."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTransferToOrder)
#End Region

#Region " TransferToOrderLineNumber Property Definition "
		' Integer line for the transfer target, with no range.
		Dim objTransferToOrderLineNumber As New IntegerValuePropertyInfo
		With objTransferToOrderLineNumber
			.Name = "TransferToOrderLineNumber"
			.ColumnName = "TRANSFER_TO_ORDER_LINE_NUMBER"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transfer To Order Line Number"
			.Description = "This value property displays the transfer to order line number."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTransferToOrderLineNumber)
#End Region

#Region " ActualUnitPrice Property Definition "
		' The Actual side of the unit price and discount pair. Unlike BaseUnitPrice, none of these
		' Actual columns sets a TypeRef.
		Dim objActualUnitPrice As New DecimalValuePropertyInfo
		With objActualUnitPrice
			.Name = "ActualUnitPrice"
			.ColumnName = "ACTUAL_UNIT_PRICE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Unit Price"
			.Description = "This value property displays the actual unit price."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualUnitPrice)
#End Region

#Region " ActualUnitPriceTaxable Property Definition "
		' Actual counterpart of BaseUnitPriceTaxable.
		Dim objActualUnitPriceTaxable As New DecimalValuePropertyInfo
		With objActualUnitPriceTaxable
			.Name = "ActualUnitPriceTaxable"
			.ColumnName = "ACTUAL_UNIT_PRICE_TAXABLE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Unit Price Taxable"
			.Description = "This value property displays the actual unit price taxable."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualUnitPriceTaxable)
#End Region

#Region " ActualUnitDiscount Property Definition "
		' Actual counterpart of BaseUnitDiscount, with no TypeRef.
		Dim objActualUnitDiscount As New DecimalValuePropertyInfo
		With objActualUnitDiscount
			.Name = "ActualUnitDiscount"
			.ColumnName = "ACTUAL_UNIT_DISCOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Unit Discount"
			.Description = "This value property displays the actual unit discount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualUnitDiscount)
#End Region

#Region " ActualExtendedAmount Property Definition "
		' Actual counterpart of BaseExtendedAmount. Its Caption keeps the "Actual" prefix.
		Dim objActualExtendedAmount As New DecimalValuePropertyInfo
		With objActualExtendedAmount
			.Name = "ActualExtendedAmount"
			.ColumnName = "ACTUAL_EXTENDED_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Extended Amount"
			.Description = "This value property displays the actual extended amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualExtendedAmount)
#End Region

#Region " ActualAdjustment Property Definition "
		' Actual counterpart of BaseAdjustment.
		Dim objActualAdjustment As New DecimalValuePropertyInfo
		With objActualAdjustment
			.Name = "ActualAdjustment"
			.ColumnName = "ACTUAL_ADJUSTMENT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Adjustment"
			.Description = "This value property displays the actual adjustment."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualAdjustment)
#End Region

#Region " ActualCancellationAmount Property Definition "
		' Actual counterpart of BaseCancellationAmount.
		Dim objActualCancellationAmount As New DecimalValuePropertyInfo
		With objActualCancellationAmount
			.Name = "ActualCancellationAmount"
			.ColumnName = "ACTUAL_CANCELLATION_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Cancellation Amount"
			.Description = "This value property displays the actual cancellation amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualCancellationAmount)
#End Region

#Region " ActualAgencyUnitDiscount Property Definition "
		' Actual counterpart of AgencyUnitDiscount. The base side carries TypeRef "PRICE" and this
		' side carries none.
		Dim objActualAgencyUnitDiscount As New DecimalValuePropertyInfo
		With objActualAgencyUnitDiscount
			.Name = "ActualAgencyUnitDiscount"
			.ColumnName = "ACTUAL_AGENCY_UNIT_DISCOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Agency Unit Discount"
			.Description = "This value property displays the actual agency unit discount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualAgencyUnitDiscount)
#End Region

#Region " ManualAgencyDiscountFlag Property Definition "
		' Defaults to False. It is separate from ManualAgencyCommissionFlag further down.
		Dim objManualAgencyDiscountFlag As New BooleanValuePropertyInfo
		With objManualAgencyDiscountFlag
			.Name = "ManualAgencyDiscountFlag"
			.ColumnName = "MANUAL_AGENCY_DISCOUNT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Agency Discount Flag"
			.Description = "This value property displays the manual agency discount flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualAgencyDiscountFlag)
#End Region

#Region " CourseCode Property Definition "
		' TypeRef "CODE_CODE" with the Upper rule but no MaxLength. ExamCode below uses the same
		' TypeRef with a 24-character limit and Uppercase.
		Dim objCourseCode As New StringValuePropertyInfo
		With objCourseCode
			.Name = "CourseCode"
			.ColumnName = "COURSE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Course"
			.Description = "This value property displays the course code."
			.IsValueType = True
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objCourseCode)
#End Region

#Region " ExamCode Property Definition "
		' 24 characters, Uppercase, TypeRef "CODE_CODE".
		Dim objExamCode As New StringValuePropertyInfo
		With objExamCode
			.Name = "ExamCode"
			.ColumnName = "EXAM_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exam Code"
			.Description = "This value property displays the exam code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objExamCode)
#End Region

#Region " TransferDate Property Definition "
		' Optional DateTime with TypeRef "datetime", alongside the transfer order and line
		' columns.
		Dim objTransferDate As New DateValuePropertyInfo
		With objTransferDate
			.Name = "TransferDate"
			.ColumnName = "TRANSFER_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transfer Date"
			.Description = "This value property displays the transfer date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objTransferDate)
#End Region

#Region " TranscriptCreatedFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objTranscriptCreatedFlag As New BooleanValuePropertyInfo
		With objTranscriptCreatedFlag
			.Name = "TranscriptCreatedFlag"
			.ColumnName = "TRANSCRIPT_CREATED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transcript Created Flag"
			.Description = "This value property allows for the setting of the Transcript Created flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objTranscriptCreatedFlag)
#End Region

#Region " DuesScheduleBasisFrom Property Definition "
		' Decimal with no range or TypeRef. DuesScheduleId above is a string, and no relationship
		' links the two.
		Dim objDuesScheduleBasisFrom As New DecimalValuePropertyInfo
		With objDuesScheduleBasisFrom
			.Name = "DuesScheduleBasisFrom"
			.ColumnName = "DUES_SCHEDULE_BASIS_FROM"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Dues Schedule Basis From"
			.Description = "This value property displays the dues schedule basis from."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDuesScheduleBasisFrom)
#End Region

#Region " ConsolidatedAssociateClassAutoCreatedFlag Property Definition "
		' The longest column name in the schema. ColumnName matches the property name here, unlike
		' AddedBy or EmailNotificationForDigitalSubscriptionFlag.
		Dim objConsolidatedAssociateClassAutoCreatedFlag As New BooleanValuePropertyInfo
		With objConsolidatedAssociateClassAutoCreatedFlag
			.Name = "ConsolidatedAssociateClassAutoCreatedFlag"
			.ColumnName = "CONSOLIDATED_ASSOCIATE_CLASS_AUTO_CREATED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Consolidated Associate Class Auto Created Flag"
			.Description = "This value property displays the consolidated associate class auto created flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objConsolidatedAssociateClassAutoCreatedFlag)
#End Region

#Region " ShipSalesTerritory Property Definition "
		' A string with no MaxLength or TypeRef.
		Dim objShipSalesTerritory As New StringValuePropertyInfo
		With objShipSalesTerritory
			.Name = "ShipSalesTerritory"
			.ColumnName = "SHIP_SALES_TERRITORY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Sales Territory"
			.Description = "This value property displays the ship sales territory."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objShipSalesTerritory)
#End Region

#Region " ManualSalesCommissionFlag Property Definition "
		' Defaults to False. SalesCommissionPercent holds the value that this flag sits beside.
		Dim objManualSalesCommissionFlag As New BooleanValuePropertyInfo
		With objManualSalesCommissionFlag
			.Name = "ManualSalesCommissionFlag"
			.ColumnName = "MANUAL_SALES_COMMISSION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Sales Commission Flag"
			.Description = "This value property displays the manual sales commission flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualSalesCommissionFlag)
#End Region

#Region " ManualAgencyCommissionFlag Property Definition "
		' Defaults to False, next to AgencyCommissionPercent.
		Dim objManualAgencyCommissionFlag As New BooleanValuePropertyInfo
		With objManualAgencyCommissionFlag
			.Name = "ManualAgencyCommissionFlag"
			.ColumnName = "MANUAL_AGENCY_COMMISSION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Agency Commission Flag"
			.Description = "This value property displays the manual agency commission flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualAgencyCommissionFlag)
#End Region

#Region " AgencyCommissionPercent Property Definition "
		Dim objAgencyCommissionPercent As New DecimalValuePropertyInfo
		With objAgencyCommissionPercent
			.Name = "AgencyCommissionPercent"
			.ColumnName = "AGENCY_COMMISSION_PCT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Agency Commission"
			.Description = "This value property displays the Agency Commission Percent."
			.IsValueType = True
			' Bounded 0 to 100 with TypeRef "PERCENTAGE", matching SalesCommissionPercent. A value
			' of 100 is accepted and 101 is not.
			.MinValue = 0
			.MaxValue = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PERCENTAGE"
		End With
		objSchema.Add(objAgencyCommissionPercent)
#End Region

#Region " IssuesArchivedFlag Property Definition "
		' Defaults to False with TypeRef "YES_NO".
		Dim objIssuesArchivedFlag As New BooleanValuePropertyInfo
		With objIssuesArchivedFlag
			.Name = "IssuesArchivedFlag"
			.ColumnName = "ISSUES_ARCHIVED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Issues Archived"
			.Description = "This value property displays if the subscriptions have been purged or not.."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objIssuesArchivedFlag)
#End Region

#Region " MeetingRoomScheduleMasterId Property Definition "
		' Symmetric Long range of ±999999999999. It is the only key of the RoomReservationInfo
		' lookup below.
		Dim objMeetingRoomScheduleMasterId As New LongValuePropertyInfo
		With objMeetingRoomScheduleMasterId
			.Name = "MeetingRoomScheduleMasterId"
			.ColumnName = "MTG_ROOM_SCHEDULE_MASTER_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Meeting Room Schedule Master Id"
			.Description = "Meeting Room Schedule Master Id"
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objMeetingRoomScheduleMasterId)
#End Region

#Region " ManualWarehouseFlag Property Definition "
		' Defaults to False. WarehouseId above is the code it sits beside.
		Dim objManualWarehouseFlag As New BooleanValuePropertyInfo
		With objManualWarehouseFlag
			.Name = "ManualWarehouseFlag"
			.ColumnName = "MANUAL_WAREHOUSE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Warehouse Flag"
			.Description = "This value property displays the manual warehouse flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualWarehouseFlag)
#End Region

#Region " EmailNotificationForDigitalSubscriptionFlag Property Definition "
		' The column SUB_EMAIL_NOTIFICATION_DIGITAL_ISSUE_FLAG shares little with the property
		' name, so a search by column name will not find this block by its Name. It defaults to
		' False with TypeRef "YES_NO".
		Dim objEmailNotificationForDigitalSubscriptionFlag As New BooleanValuePropertyInfo
		With objEmailNotificationForDigitalSubscriptionFlag
			.Name = "EmailNotificationForDigitalSubscriptionFlag"
			.ColumnName = "SUB_EMAIL_NOTIFICATION_DIGITAL_ISSUE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Opt in for  Email Notification"
			.Description = "EmailNotificationForDigitalSubscriptionFlag set to true when user opts for email notification of digital subscription"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objEmailNotificationForDigitalSubscriptionFlag)
#End Region

#Region " TransferPrintDigitalCode Property Definition "
		' Fixed "ORD" subsystem with code type TRANSFER_PRINT_DIGITAL.
		Dim objTransferPrintDigitalCode As New CodePropertyInfo
		With objTransferPrintDigitalCode
			.Name = "TransferPrintDigitalCode"
			.ColumnName = "TRANSFER_PRINT_DIGITAL_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Transfer Print Digita lCode"
			.Description = "TransferPrintDigital is set to indicate if the product is transfer from a alternate subscription edition and to a subscription "
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "TRANSFER_PRINT_DIGITAL", False))
		End With
		objSchema.Add(objTransferPrintDigitalCode)
#End Region

#Region " RequiresDiscountCalculation Property Definition "
		' Defaults to False with no TypeRef.
		Dim objRequiresDiscountCalculation As New BooleanValuePropertyInfo
		With objRequiresDiscountCalculation
			.Name = "RequiresDiscountCalculation"
			.ColumnName = "REQUIRES_DISCOUNT_CALCULATION"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Requires Discount Calculation"
			.Description = "This value property displays the requires discount calculation."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRequiresDiscountCalculation)
#End Region

#Region " ManualDiscountOverrideFlag Property Definition "
		' Defaults to False. It is a separate column from ManualDiscountFlag.
		Dim objManualDiscountOverrideFlag As New BooleanValuePropertyInfo
		With objManualDiscountOverrideFlag
			.Name = "ManualDiscountOverrideFlag"
			.ColumnName = "MANUAL_DISCOUNT_OVERRIDE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Discount Override Flag"
			.Description = "This value property displays the manual discount override flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualDiscountOverrideFlag)
#End Region

#Region " QualifiedForFreeShipping Property Definition "
		' Defaults to False. FreeShippingId below holds the related identifier as a separate
		' column.
		Dim objQualifiedForFreeShipping As New BooleanValuePropertyInfo
		With objQualifiedForFreeShipping
			.Name = "QualifiedForFreeShipping"
			.ColumnName = "QUALIFIED_FOR_FREE_SHIPPING"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Qualified For Free Shipping"
			.Description = "This value property displays the qualified for free shipping."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objQualifiedForFreeShipping)
#End Region

#Region " FreeShippingId Property Definition "
		' Twelve-character varchar. No relationship in this schema joins on it.
		Dim objFreeShippingId As New StringValuePropertyInfo
		With objFreeShippingId
			.Name = "FreeShippingId"
			.ColumnName = "FREE_SHIPPING_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free Shipping ID"
			.Description = "The free shipping Id the coupon refereneces in the ORD_FREE_SHIPPING table"
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objFreeShippingId)
#End Region

#Region " BaseCalculatedShipAmount Property Definition "
		' Base/Actual pairs for calculated, free and surcharge ship amounts follow. All are
		' Decimal with no TypeRef.
		Dim objBaseCalculatedShipAmount As New DecimalValuePropertyInfo
		With objBaseCalculatedShipAmount
			.Name = "BaseCalculatedShipAmount"
			.ColumnName = "BASE_CALCULATED_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Calculated Ship Amount"
			.Description = "This value property displays the base calculated ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseCalculatedShipAmount)
#End Region

#Region " ActualCalculatedShipAmount Property Definition "
		' Actual counterpart of BaseCalculatedShipAmount.
		Dim objActualCalculatedShipAmount As New DecimalValuePropertyInfo
		With objActualCalculatedShipAmount
			.Name = "ActualCalculatedShipAmount"
			.ColumnName = "ACTUAL_CALCULATED_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Calculated Ship Amount"
			.Description = "This value property displays the actual calculated ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualCalculatedShipAmount)
#End Region

#Region " BaseFreeShipAmount Property Definition "
		' Base side of the free-ship amount pair.
		Dim objBaseFreeShipAmount As New DecimalValuePropertyInfo
		With objBaseFreeShipAmount
			.Name = "BaseFreeShipAmount"
			.ColumnName = "BASE_FREE_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Free Ship Amount"
			.Description = "This value property displays the base free ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseFreeShipAmount)
#End Region

#Region " ActualFreeShipAmount Property Definition "
		' Actual side of the free-ship amount pair.
		Dim objActualFreeShipAmount As New DecimalValuePropertyInfo
		With objActualFreeShipAmount
			.Name = "ActualFreeShipAmount"
			.ColumnName = "ACTUAL_FREE_SHIP_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Free Ship Amount"
			.Description = "This value property displays the actual free ship amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualFreeShipAmount)
#End Region

#Region " BaseShipSurchargeAmount Property Definition "
		' Base side of the ship surcharge pair.
		Dim objBaseShipSurchargeAmount As New DecimalValuePropertyInfo
		With objBaseShipSurchargeAmount
			.Name = "BaseShipSurchargeAmount"
			.ColumnName = "BASE_SHIP_SURCHARGE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Base Ship Surcharge Amount"
			.Description = "This value property displays the base ship surcharge amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBaseShipSurchargeAmount)
#End Region

#Region " ActualShipSurchargeAmount Property Definition "
		' Actual side of the ship surcharge pair.
		Dim objActualShipSurchargeAmount As New DecimalValuePropertyInfo
		With objActualShipSurchargeAmount
			.Name = "ActualShipSurchargeAmount"
			.ColumnName = "ACTUAL_SHIP_SURCHARGE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Actual Ship Surcharge Amount"
			.Description = "This value property displays the actual ship surcharge amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objActualShipSurchargeAmount)
#End Region

#Region " PendingPaymentJobId Property Definition "
		' The job ID and job count are both Long with no range or TypeRef.
		Dim objPendingPaymentJobId As New LongValuePropertyInfo
		With objPendingPaymentJobId
			.Name = "PendingPaymentJobId"
			.ColumnName = "PENDING_PAYMENT_JOB_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Pending Payment Job ID"
			.Description = "This value property displays the pending payment job id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPendingPaymentJobId)
#End Region

#Region " PendingPaymentJobCount Property Definition "
		' Count of pending payment jobs, declared as a Long with no bounds.
		Dim objPendingPaymentJobCount As New LongValuePropertyInfo
		With objPendingPaymentJobCount
			.Name = "PendingPaymentJobCount"
			.ColumnName = "PENDING_PAYMENT_JOB_COUNT"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Pending Payment Job Count"
			.Description = "This value property displays the pending payment job count."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPendingPaymentJobCount)
#End Region

#Region " AuthorizationRecyclingEndDate Property Definition "
		' Optional DateTime with TypeRef "datetime". It is the last value column before the list
		' definitions begin.
		Dim objAuthorizationRecyclingEndDate As New DateValuePropertyInfo
		With objAuthorizationRecyclingEndDate
			.Name = "AuthorizationRecyclingEndDate"
			.ColumnName = "AUTHORIZATION_RECYCLING_END_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Authorization Recycling End Date"
			.Description = "This value shows the latest possible date that Vantiv will attempt to recycle a failed authorization."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAuthorizationRecyclingEndDate)
#End Region

#Region " OrderFundRaisingDetail List Property Definition "
		' List properties start here. Each one sets no ColumnName, sets IsValueType False, and
		' describes a related collection through Relationship. The target collection is named in
		' TargetCollectionInterface, and each RelationshipPair maps a Name declared above in this
		' method to a property on the target.
		Dim lstOrderFundRaisingDetail As New ListPropertyInfo
		With lstOrderFundRaisingDetail
			.Name = "OrderFundRaisingDetail"
			' Every list here with MaxOccurs 1 sets Type to a different interface from
			' TargetCollectionInterface. Every list with MaxOccurs 0 sets both to the same
			' collection interface. This list follows the first pattern.
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderFundRaisingDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Fund Raising Detail"
			.Description = "This list property displays the order fund raising detail."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderFundRaisingDetails)
			.Relationship.MinOccurs = 0
			' MaxOccurs 1 is paired with OneToMany here, as it is for CCInfo, EftInfo and
			' OrderAdvertisingDetail. The other lists combine MaxOccurs 1 with OneToOne.
			.Relationship.MaxOccurs = 1
			' The first argument is this schema's property Name, the second is the property on the
			' target, and the last two are True and ValuePropogationFlags.None in every pair of
			' this method.
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderFundRaisingDetail)
#End Region

#Region " OrderTransactions List Property Definition "
		' Joins accounting transactions on the order and line key. Type and
		' TargetCollectionInterface are both the collection interface, as in every list here with
		' MaxOccurs 0.
		Dim lstOrderTransactions As New ListPropertyInfo
		With lstOrderTransactions
			.Name = "OrderTransactions"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Transactions"
			.Description = "This list property displays the order transactions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.Relationship.MinOccurs = 0
			' MaxOccurs 0 here, as in the other lists whose Type equals their collection
			' interface. Single-record lookups use 1 instead.
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderTransactions)
#End Region

#Region " FacilityOrderDetails List Property Definition "
		' The three facility lists share the same order-and-line join and the same MaxOccurs 0.
		' Only their target collections differ.
		Dim lstFacilityOrderDetails As New ListPropertyInfo
		With lstFacilityOrderDetails
			.Name = "FacilityOrderDetails"
			.Type = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Facility Order Details"
			.Description = "This list property displays the facility order details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFacilityOrderDetails)
#End Region

#Region " FacilityOrderDetailFoods List Property Definition "
		' The facility food lines use the same key pattern as FacilityOrderDetails.
		Dim lstFacilityOrderDetailFoods As New ListPropertyInfo
		With lstFacilityOrderDetailFoods
			.Name = "FacilityOrderDetailFoods"
			.Type = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetailFoods)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Facility Order Detail Foods"
			.Description = "This list property displays the facility order detail foods."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetailFoods)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFacilityOrderDetailFoods)
#End Region

#Region " FacilityOrderDetailOptions List Property Definition "
		' The facility options use the same key pattern again.
		Dim lstFacilityOrderDetailOptions As New ListPropertyInfo
		With lstFacilityOrderDetailOptions
			.Name = "FacilityOrderDetailOptions"
			.Type = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetailOptions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Facility Order Detail Options"
			.Description = "This list property displays the facility order detail options."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityOrderDetailOptions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFacilityOrderDetailOptions)
#End Region

#Region " AddressHistories List Property Definition "
		' Address history rows for this line are joined on both key parts, not on ShipAddressId.
		Dim lstAddressHistories As New ListPropertyInfo
		With lstAddressHistories
			.Name = "AddressHistories"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderAddressHistories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Address Histories"
			.Description = "This list property displays the address histories."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderAddressHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAddressHistories)
#End Region

#Region " Badges List Property Definition "
		' Badges are joined on the order and line key.
		Dim lstBadges As New ListPropertyInfo
		With lstBadges
			.Name = "Badges"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailBadges)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Badges"
			.Description = "This list property displays the badges."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailBadges)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBadges)
#End Region

#Region " CCInfo List Property Definition "
		' Type is the single-item interface, and the target is its List collection. MaxOccurs 1
		' with OneToMany mirrors EftInfo below.
		Dim lstCCInfo As New ListPropertyInfo
		With lstCCInfo
			.Name = "CCInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCCInfo)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "CC Info"
			.Description = "This list property displays the cc info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCCInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCCInfo)
#End Region

#Region " MembershipAssociates List Property Definition "
		' Membership associates are joined on the order and line key.
		Dim lstMembershipAssociates As New ListPropertyInfo
		With lstMembershipAssociates
			.Name = "MembershipAssociates"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMembershipAssociates)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Associates"
			.Description = "This list property displays the membership associates."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMembershipAssociates)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipAssociates)
#End Region

#Region " MembershipSubscriptions List Property Definition "
		' Membership subscriptions follow the same join.
		Dim lstMembershipSubscriptions As New ListPropertyInfo
		With lstMembershipSubscriptions
			.Name = "MembershipSubscriptions"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Subscriptions"
			.Description = "This list property displays the membership subscriptions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipSubscriptions)
#End Region

#Region " PaymentSchedules List Property Definition "
		' Payment schedules follow the same join. PayFrequencyCode and AutoPayMethodCode are value
		' columns and take no part in it.
		Dim lstPaymentSchedules As New ListPropertyInfo
		With lstPaymentSchedules
			.Name = "PaymentSchedules"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderPaymentSchedules)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Payment Schedules"
			.Description = "This list property displays the payment schedules."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderPaymentSchedules)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPaymentSchedules)
#End Region

#Region " ExhibitionBoothContacts List Property Definition "
		' Exhibition booth contacts, histories and products all use the order and line key with
		' MaxOccurs 0.
		Dim lstExhibitionBoothContacts As New ListPropertyInfo
		With lstExhibitionBoothContacts
			.Name = "ExhibitionBoothContacts"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothContacts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Booth Contacts"
			.Description = "This list property displays the exhibition booth contacts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothContacts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionBoothContacts)
#End Region

#Region " ExhibitionBoothHistories List Property Definition "
		' Booth histories use the same join as booth contacts.
		Dim lstExhibitionBoothHistories As New ListPropertyInfo
		With lstExhibitionBoothHistories
			.Name = "ExhibitionBoothHistories"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Booth Histories"
			.Description = "This list property displays the exhibition booth histories."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionBoothHistories)
#End Region

#Region " ExhibitionBoothProducts List Property Definition "
		' Booth products use the same join. ProductBooths further down reaches a different
		' collection with the same keys.
		Dim lstExhibitionBoothProducts As New ListPropertyInfo
		With lstExhibitionBoothProducts
			.Name = "ExhibitionBoothProducts"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Booth Products"
			.Description = "This list property displays the exhibition booth products."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionBoothProducts)
#End Region

#Region " SubscriptionIssueFulfillments List Property Definition "
		' Issue fulfillments are joined on the order and line key. StartIssue and EndIssue are not
		' used in the join.
		Dim lstSubscriptionIssueFulfillments As New ListPropertyInfo
		With lstSubscriptionIssueFulfillments
			.Name = "SubscriptionIssueFulfillments"
			.Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Issue Fulfillments"
			.Description = "This list property displays the subscription issue fulfillments."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubscriptionIssueFulfillments)
#End Region

#Region " ExhibitionSpaceCredits List Property Definition "
		' Space credits are joined on the order and line key, separately from the space credit
		' amount columns.
		Dim lstExhibitionSpaceCredits As New ListPropertyInfo
		With lstExhibitionSpaceCredits
			.Name = "ExhibitionSpaceCredits"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Space Credits"
			.Description = "This list property displays the exhibition space credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionSpaceCredits)
#End Region

#Region " HotelReservationMasters List Property Definition "
		' Hotel reservation masters are joined on the order and line key. OrderDetailHotels
		' further down is a separate list with the same keys.
		Dim lstHotelReservationMasters As New ListPropertyInfo
		With lstHotelReservationMasters
			.Name = "HotelReservationMasters"
			.Type = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Hotel Reservation Masters"
			.Description = "This list property displays the hotel reservation masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstHotelReservationMasters)
#End Region

#Region " DetAdvertisingProductServices List Property Definition "
		' Advertising product services are joined on the order and line key.
		Dim lstDetAdvertisingProductServices As New ListPropertyInfo
		With lstDetAdvertisingProductServices
			.Name = "DetAdvertisingProductServices"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductServices)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Det Advertising Product Services"
			.Description = "This list property displays the det advertising product services."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductServices)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDetAdvertisingProductServices)
#End Region

#Region " EftInfo List Property Definition "
		' Follows the same MaxOccurs 1, OneToMany and item-versus-list pattern as CCInfo.
		Dim lstEftInfo As New ListPropertyInfo
		With lstEftInfo
			.Name = "EftInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailEftInfo)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Eft Info"
			.Description = "This list property displays the eft info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailEftInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEftInfo)
#End Region

#Region " SalesReps List Property Definition "
		' Sales reps are joined on the order and line key.
		Dim lstSalesReps As New ListPropertyInfo
		With lstSalesReps
			.Name = "SalesReps"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailSalesReps)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Sales Reps"
			.Description = "This list property displays the sales reps."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailSalesReps)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSalesReps)
#End Region

#Region " Product List Property Definition "
		' The first list not keyed by the order line. It joins the single column ProductId to the
		' target's ProductId as OneToOne.
		Dim lstProduct As New ListPropertyInfo
		With lstProduct
			.Name = "Product"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product"
			.Description = "This list property displays the product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProduct)
#End Region

#Region " ShipCustomer List Property Definition "
		' Maps this row's ShipMasterCustomerId and ShipSubCustomerId onto the differently named
		' MasterCustomerId and SubCustomerId of the customer collection.
		Dim lstShipCustomer As New ListPropertyInfo
		With lstShipCustomer
			.Name = "ShipCustomer"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship Customer"
			.Description = "This list property displays the ship customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipCustomer)
#End Region

#Region " ShipAddress List Property Definition "
		' A single pair maps ShipAddressId to CustomerAddressId. The customer columns are not part
		' of this join, unlike ShipAddressDetailInfo below.
		Dim lstShipAddress As New ListPropertyInfo
		With lstShipAddress
			.Name = "ShipAddress"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship Address"
			.Description = "This list property displays the ship address."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ShipAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipAddress)
#End Region

#Region " ShipAddressDetailInfo List Property Definition "
		' Four pairs make up the join: customer master, customer sub, address id and address type.
		' A row lacking ShipAddressTypeCode therefore supplies only three of the four key values.
		Dim lstShipAddressDetailInfo As New ListPropertyInfo
		With lstShipAddressDetailInfo
			.Name = "ShipAddressDetailInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship Address Detail Info"
			.Description = "This list property displays the ship address detail info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ShipAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ShipAddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipAddressDetailInfo)
#End Region

#Region " CertificationDetails List Property Definition "
		' The only list in this schema with RelationshipType Lookup. Its keys are still the order
		' and line.
		Dim lstCertificationDetails As New ListPropertyInfo
		With lstCertificationDetails
			.Name = "CertificationDetails"
			.Type = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Certification Details"
			.Description = "This list property displays the certification details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCertificationDetails)
#End Region

#Region " FundRaisingAppeal List Property Definition "
		' FundRaisingAppeal and AppealInfo below declare the same Type, target collection and
		' three pairs. Only their Name and text differ, so editing one without the other makes the
		' two diverge.
		Dim lstFundRaisingAppeal As New ListPropertyInfo
		With lstFundRaisingAppeal
			.Name = "FundRaisingAppeal"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Appeal"
			.Description = "This list property displays the fund raising appeal."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingAppeal)
#End Region

#Region " Coupon List Property Definition "
		' Coupon lookup by the organization pair plus CouponCode.
		Dim lstCoupon As New ListPropertyInfo
		With lstCoupon
			.Name = "Coupon"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderCoupon)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Coupon"
			.Description = "This list property displays the coupon."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderCoupons)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCoupon)
#End Region

#Region " MarketCodeInfo List Property Definition "
		' The market, list and key lookups each add their own code column, mapped by the same
		' name, after the organization pair.
		Dim lstMarketCodeInfo As New ListPropertyInfo
		With lstMarketCodeInfo
			.Name = "MarketCodeInfo"
			.Type = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Market Code Info"
			.Description = "This list property displays the market code info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("MarketCode", "MarketCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMarketCodeInfo)
#End Region

#Region " ListCodeInfo List Property Definition "
		' List master lookup keyed by the organization pair plus ListCode.
		Dim lstListCodeInfo As New ListPropertyInfo
		With lstListCodeInfo
			.Name = "ListCodeInfo"
			.Type = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingListMaster)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "List Code Info"
			.Description = "This list property displays the list code info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingListMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstListCodeInfo)
#End Region

#Region " KeyCodeInfo List Property Definition "
		' Mail master lookup keyed by the organization pair plus KeyCode.
		Dim lstKeyCodeInfo As New ListPropertyInfo
		With lstKeyCodeInfo
			.Name = "KeyCodeInfo"
			.Type = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMailMaster)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Key Code Info"
			.Description = "This list property displays the key code info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMailMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstKeyCodeInfo)
#End Region

#Region " OrderDetailDistributionSummaryInfo List Property Definition "
		' A distribution summary view joined on the order and line key. Type and target are both
		' the view list.
		Dim lstOrderDetailDistributionSummaryInfo As New ListPropertyInfo
		With lstOrderDetailDistributionSummaryInfo
			.Name = "OrderDetailDistributionSummaryInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Detail Distribution Summary Info"
			.Description = "This list property displays the order detail distribution summary info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDetailDistributionSummaryInfo)
#End Region

#Region " ProductDiscountList List Property Definition "
		' The pair order differs from the other org lookups. ProductDiscountId comes first, and
		' the organization pair follows it.
		Dim lstProductDiscountList As New ListPropertyInfo
		With lstProductDiscountList
			.Name = "ProductDiscountList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductDiscount)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Discount List"
			.Description = "This list property displays the product discount list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductDiscounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductDiscountId", "ProductDiscountId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductDiscountList)
#End Region

#Region " CurrencyInfo List Property Definition "
		' Joins only on CurrencyCode. PricingCurrencyCode plays no part in this lookup.
		Dim lstCurrencyInfo As New ListPropertyInfo
		With lstCurrencyInfo
			.Name = "CurrencyInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationCurrency)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Currency Info"
			.Description = "This list property displays the currency info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationCurrencies)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCurrencyInfo)
#End Region

#Region " ProductBooths List Property Definition "
		' Exhibition product booths are joined on the order and line key, separate from the
		' ExhibitionBooth lists above.
		Dim lstProductBooths As New ListPropertyInfo
		With lstProductBooths
			.Name = "ProductBooths"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Booths"
			.Description = "This list property displays the product booths."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductBooths)
#End Region

#Region " FundInfo List Property Definition "
		' Fund lookup keyed by the organization pair plus Fund.
		Dim lstFundInfo As New ListPropertyInfo
		With lstFundInfo
			.Name = "FundInfo"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Info"
			.Description = "This list property displays the fund info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundInfo)
#End Region

#Region " AdvertisingMedia List Property Definition "
		' Maps ParentProduct onto the target's MediaCode, after the organization pair.
		' AdvertisingMediaCode (column ADV_MEDIA) is not used.
		Dim lstAdvertisingMedia As New ListPropertyInfo
		With lstAdvertisingMedia
			.Name = "AdvertisingMedia"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Media"
			.Description = "This list property displays the media of the line's product, whose code is its parent product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ParentProduct", "MediaCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingMedia)
#End Region

#Region " CampaignInfo List Property Definition "
		' Campaign lookup keyed by the organization pair plus Campaign.
		Dim lstCampaignInfo As New ListPropertyInfo
		With lstCampaignInfo
			.Name = "CampaignInfo"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Campaign Info"
			.Description = "This list property displays the campaign info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCampaignInfo)
#End Region

#Region " AppealInfo List Property Definition "
		' Same definition as FundRaisingAppeal above, registered under a second Name.
		Dim lstAppealInfo As New ListPropertyInfo
		With lstAppealInfo
			.Name = "AppealInfo"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Appeal Info"
			.Description = "This list property displays the appeal info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAppealInfo)
#End Region

#Region " OrderAdvertisingDetail List Property Definition "
		' MaxOccurs 1 with OneToMany, like OrderFundRaisingDetail, keyed by order and line.
		Dim lstOrderAdvertisingDetail As New ListPropertyInfo
		With lstOrderAdvertisingDetail
			.Name = "OrderAdvertisingDetail"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderAdvertisingDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Advertising Detail"
			.Description = "This list property displays the order advertising detail."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderAdvertisingDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderAdvertisingDetail)
#End Region

#Region " FundraisingCredits List Property Definition "
		' FundraisingCredits and FundraisingSoftCredits share the same Type, target collection and
		' pairs. Nothing in this schema distinguishes the records each one returns.
		Dim lstFundraisingCredits As New ListPropertyInfo
		With lstFundraisingCredits
			.Name = "FundraisingCredits"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fundraising Credits"
			.Description = "This list property displays the fundraising credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundraisingCredits)
#End Region

#Region " FundraisingSoftCredits List Property Definition "
		' Same relationship as FundraisingCredits, differing only in Name, Caption and
		' Description.
		Dim lstFundraisingSoftCredits As New ListPropertyInfo
		With lstFundraisingSoftCredits
			.Name = "FundraisingSoftCredits"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fundraising Soft Credits"
			.Description = "This list property displays the fundraising soft credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundraisingSoftCredits)
#End Region

#Region " DCDInfoList List Property Definition "
		' The Name says DCD while the interface type is IOrderDetailECDInfoList. The type named
		' here is the one the join uses.
		Dim lstDCDInfoList As New ListPropertyInfo
		With lstDCDInfoList
			.Name = "DCDInfoList"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD Info List"
			.Description = "This list property displays the dcd info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDInfoList)
#End Region

#Region " DCDFileDownLoadInfoList List Property Definition "
		' Digital content delivery send logs are joined on the order and line key.
		Dim lstDCDFileDownLoadInfoList As New ListPropertyInfo
		With lstDCDFileDownLoadInfoList
			.Name = "DCDFileDownLoadInfoList"
			.Type = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD File Down Load Info List"
			.Description = "This list property displays the dcd file down load info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDFileDownLoadInfoList)
#End Region

#Region " Commissions List Property Definition "
		' Commissions are joined on the order and line key. The commission percent columns above
		' are not part of the join.
		Dim lstCommissions As New ListPropertyInfo
		With lstCommissions
			.Name = "Commissions"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCommissions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Commissions"
			.Description = "This list property displays the commissions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCommissions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCommissions)
#End Region

#Region " OrderDetailHotels List Property Definition "
		' Order detail hotels are joined on the order and line key, alongside
		' HotelReservationMasters.
		Dim lstOrderDetailHotels As New ListPropertyInfo
		With lstOrderDetailHotels
			.Name = "OrderDetailHotels"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailHotels)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Detail Hotels"
			.Description = "This list property displays the order detail hotels."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailHotels)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDetailHotels)
#End Region

#Region " RoomReservationInfo List Property Definition "
		' Keyed only by MeetingRoomScheduleMasterId, mapped to the same name on the target, as
		' OneToOne.
		Dim lstRoomReservationInfo As New ListPropertyInfo
		With lstRoomReservationInfo
			.Name = "RoomReservationInfo"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Room Reservation Info"
			.Description = "This list property displays the room reservation info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MeetingRoomScheduleMasterId", "MeetingRoomScheduleMasterId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRoomReservationInfo)
#End Region

#Region " ParentOrderMaster List Property Definition "
		' The one list joined on OrderNumber alone. Dropping OrderLineNumber lets every line of an
		' order reach the same master record.
		Dim lstParentOrderMaster As New ListPropertyInfo
		With lstParentOrderMaster
			.Name = "ParentOrderMaster"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMaster)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Parent Order Master"
			.Description = "This list property displays the parent order master."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstParentOrderMaster)
#End Region

#Region " DeferredReceipts List Property Definition "
		' Deferred receipts are joined on the order and line key, not on DeferredReceiptNumber.
		Dim lstDeferredReceipts As New ListPropertyInfo
		With lstDeferredReceipts
			.Name = "DeferredReceipts"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDeferredReceiptes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Deferred Receipts"
			.Description = "This list property displays the deferred receipts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDeferredReceiptes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDeferredReceipts)
#End Region

#Region " OriginalOrderDetail List Property Definition "
		' Points back at IOrderDetails. OriginalOrderNumber and OriginalOrderLineNumber are mapped
		' onto OrderNumber and OrderLineNumber, so a line links to another line of the same table.
		Dim lstOriginalOrderDetail As New ListPropertyInfo
		With lstOriginalOrderDetail
			.Name = "OriginalOrderDetail"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Original Order Detail"
			.Description = "This list property displays the original order detail."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OriginalOrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OriginalOrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOriginalOrderDetail)
#End Region

#Region " FundraisingHouseholdSoftCredits List Property Definition "
		' Household soft credits use the same order-and-line join as the other fundraising credit
		' lists.
		Dim lstFundraisingHouseholdSoftCredits As New ListPropertyInfo
		With lstFundraisingHouseholdSoftCredits
			.Name = "FundraisingHouseholdSoftCredits"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fundraising Household Soft Credits"
			.Description = "This list property displays the fundraising household soft credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundraisingHouseholdSoftCredits)
#End Region

#Region " OrderQuestions List Property Definition "
		' Application question answers are joined on the order and line key.
		Dim lstOrderQuestions As New ListPropertyInfo
		With lstOrderQuestions
			.Name = "OrderQuestions"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Questions"
			.Description = "This list property displays the order questions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderQuestions)
#End Region

#Region " OrderDetailEftPaymentRejectedList List Property Definition "
		' The rejected EFT payment view list is joined on the order and line key, with Type equal
		' to the target.
		Dim lstOrderDetailEftPaymentRejectedList As New ListPropertyInfo
		With lstOrderDetailEftPaymentRejectedList
			.Name = "OrderDetailEftPaymentRejectedList"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Detail Eft Payment Rejected List"
			.Description = "This list property displays the order detail eft payment rejected list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDetailEftPaymentRejectedList)
#End Region

#Region " AwardNominee List Property Definition "
		' Uses both order key parts with MaxOccurs 1 and OneToOne, the only order-and-line list
		' declared OneToOne.
		Dim lstAwardNominee As New ListPropertyInfo
		With lstAwardNominee
			.Name = "AwardNominee"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Award Nominee"
			.Description = "This list property displays the award nominee."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailAwardNominationViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAwardNominee)
#End Region

		' Registers the schema only after every value and list property has been added above.
		Me.Schemas.Add(objSchema)
	End Sub

End Class

End Namespace
