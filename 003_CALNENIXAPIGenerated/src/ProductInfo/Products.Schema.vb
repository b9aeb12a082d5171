' Builds the metadata the API layer uses for product records: one ISchema describing the PRODUCT
' table, its column-mapped value properties and the list properties that link a product to related
' records. The single overridden method creates the schema, sets its table-level fields, then
' creates and adds one property-info object per property, each filled in a With block. Value
' properties come first because the list properties after them name those properties as strings in
' their RelationshipPair keys. The finished schema is added to the inherited Schemas collection
' only as the very last step.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

Partial Public Class Products

	''' <summary>
	''' Builds the schema of the PRODUCT table: the mapped properties of Product, keyed by ProductId, and
	''' the child and lookup lists related to it through those keys.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' One Schema instance gathers every property defined below. Properties are added in source
		' order, so the order of the Add calls is the order they appear in the schema's
		' collection.
		Dim objSchema As ISchema = New Schema
		' The schema name comes from the full type name held in the _ListInterface field rather
		' than from a literal, so it follows that type if it is renamed or moved to another
		' namespace.
		objSchema.Name = Me._ListInterface.FullName
		objSchema.ItemCaption = "Product"
		' TableName is the physical table that every ColumnName below belongs to; ItemCaption is
		' the singular label for one record, set apart from the table name.
		objSchema.TableName = "PRODUCT"
		' Marks the source as a table. Other schemas in the program can point at views, as the
		' *View* list targets further down suggest by their names.
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " ProductId Property Definition "
		' ProductId is the record's identity and the value that most list properties below join
		' on.
		Dim objProductId As New LongValuePropertyInfo
		With objProductId
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product ID"
			.Description = "Product Id"
			.IsValueType = True
			.IsRequired = True
			' The only property in this schema given a KeyPosition, so the key is the single
			' column PRODUCT_ID. Renaming ProductId means updating every RelationshipPair below
			' that names it.
			.KeyPosition = 1
			' Auto-numbered with the number generated upfront; together with IsRequired, the key
			' is expected to hold a value before the record is saved, not to be filled in by the
			' database afterwards.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.MinValue = 0
			' Twelve nines, 999,999,999,999, which is far inside the Long range of about 9.2
			' quintillion, so the declared limit, not the .NET type, caps the key.
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			' The same NUMERIC_ID type reference is used by DescriptionTextId, but that property
			' allows negative values down to -999999999999 while this one starts at 0.
			.TypeRef = "NUMERIC_ID"
		End With
		' Adding the key first keeps it at the head of the schema's property order.
		objSchema.Add(objProductId)
#End Region

#Region " OrganizationId Property Definition "
		' OrganizationId is half of the scope pair used by the composite-key relationships below
		' (campaign, fund, appeal, course, parent product and others), which match on it by name.
		Dim objOrganizationId As New StringValuePropertyInfo
		With objOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			' The eight-character limit and uppercase rule are shared with OrganizationUnitId;
			' both use the ORG type reference, so values compared across the two stay in the same
			' form.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationId)
#End Region

#Region " OrganizationUnitId Property Definition "
		' OrganizationUnitId is the second half of the scope pair. Every composite relationship
		' below that names OrganizationId also names OrganizationUnitId, so both must match for
		' those lookups.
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
		' ParentProduct is required and is the source side of several relationships: it is matched
		' against ProductCode, ParentProduct, MediaCode and MemberGroup on other lists.
		Dim objParentProduct As New StringValuePropertyInfo
		With objParentProduct
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Parent Product"
			.Description = "This value property displays the parent product."
			.IsValueType = True
			.IsRequired = True
			' Uses the same 24-character length and PRODUCT_CODE type reference as ProductCode,
			' since ParentInfo-style relationships compare this value directly with a target's
			' ProductCode.
			.MaxLength = 24
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(objParentProduct)
#End Region

#Region " ProductCode Property Definition "
		' ProductCode is the source side of SubProductsWithParent, where it is matched against
		' other products' ParentProduct.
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

#Region " ShortName Property Definition "
		' ShortName is required, allows up to 500 characters and shares the
		' PRODUCT_MEDIUM_DESCRIPTION type reference with QuestionnaireTitle.
		Dim objShortName As New StringValuePropertyInfo
		With objShortName
			.Name = "ShortName"
			.ColumnName = "SHORT_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Short Name"
			.Description = "Short Name"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 500
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objShortName)
#End Region

#Region " LongName Property Definition "
		' LongName is optional and twice as long as ShortName, at 1000 characters, with its own
		' PRODUCT_LONG_DESCRIPTION type reference.
		Dim objLongName As New StringValuePropertyInfo
		With objLongName
			.Name = "LongName"
			.ColumnName = "LONG_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Long Name"
			.Description = "Long Name"
			.IsValueType = True
			.MaxLength = 1000
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_LONG_DESCRIPTION"
		End With
		objSchema.Add(objLongName)
#End Region

#Region " MasterProductFlag Property Definition "
		' The Boolean flags in this schema follow one pattern: a BooleanValuePropertyInfo
		' defaulting to False, mostly with the YES_NO type reference, so a new record starts with
		' the flag off unless set.
		Dim objMasterProductFlag As New BooleanValuePropertyInfo
		With objMasterProductFlag
			.Name = "MasterProductFlag"
			.ColumnName = "MASTER_PRODUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Master Product Flag"
			.Description = "This value property allows for the setting of the Master Product flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objMasterProductFlag)
#End Region

#Region " ProductTypeCode Property Definition "
		' Code properties differ from value properties: they use CodePropertyInfo,
		' PropertyTypeEnum.AppCodeType and a Type of AppCode instead of a primitive, and take
		' Parameters in place of a TypeRef.
		Dim objProductTypeCode As New CodePropertyInfo
		With objProductTypeCode
			.Name = "ProductTypeCode"
			.ColumnName = "PRODUCT_TYPE_CODE"
			.IsValueType = True
			.IsRequired = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Product Type Code"
			.Description = "This code property displays the Product Type code."
			.AccessModifier = AccessModifiers.ReadWrite
			' Unlike the code properties with a fixed subsystem literal and a False flag, this
			' parameter passes the string Subsystem, the name of a property defined further down,
			' with a True flag.
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			' The Type parameter selects the PRODUCT_TYPE code set; its flag is False and its
			' value is a literal.
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
		End With
		objSchema.Add(objProductTypeCode)
#End Region

#Region " PricingMethodCode Property Definition "
		' PricingMethodCode is optional, unlike ProductTypeCode and ProductStatusCode, which set
		' IsRequired.
		Dim objPricingMethodCode As New CodePropertyInfo
		With objPricingMethodCode
			.Name = "PricingMethodCode"
			.ColumnName = "PRICING_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Pricing Method Code"
			.Description = "This code property displays the Pricing Method code."
			.AccessModifier = AccessModifiers.ReadWrite
			' This parameter passes the literal ORD with a False flag, the same pairing used by
			' ProductStatusCode and UnitOfMeasureCode.
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "PRICING_METHOD", False))
		End With
		objSchema.Add(objPricingMethodCode)
#End Region

#Region " PackageDiscountPct Property Definition "
		' A Decimal holds the discount percentage, so fractional values such as 12.5 are
		' representable.
		Dim objPackageDiscountPct As New DecimalValuePropertyInfo
		With objPackageDiscountPct
			.Name = "PackageDiscountPct"
			.ColumnName = "PACKAGE_DISCOUNT_PCT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Package Discount"
			.Description = "This value property displays the package discount percentage."
			.IsValueType = True
			.MinValue = 0
			' The declared range is 0 through 100 inclusive: 0 and 100 lie within it, while -1 or
			' 150 fall outside.
			.MaxValue = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PERCENTAGE"
		End With
		objSchema.Add(objPackageDiscountPct)
#End Region

#Region " ProductClassCode Property Definition "
		' ProductClassCode is one of the two keys of the ProductClassText relationship at the end
		' of this method, together with Subsystem.
		Dim objProductClassCode As New CodePropertyInfo
		With objProductClassCode
			.Name = "ProductClassCode"
			.ColumnName = "PRODUCT_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Product Class Code"
			.Description = "This code property displays the Product Class code."
			.AccessModifier = AccessModifiers.ReadWrite
			' Same Subsystem-by-name parameter with a True flag as ProductTypeCode, paired here
			' with the PRODUCT_CLASS code set.
			.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
		End With
		objSchema.Add(objProductClassCode)
#End Region

#Region " ProductStatusCode Property Definition "
		' ProductStatusCode is required and draws from the PRODUCT_STATUS set under the literal
		' ORD subsystem.
		Dim objProductStatusCode As New CodePropertyInfo
		With objProductStatusCode
			.Name = "ProductStatusCode"
			.ColumnName = "PRODUCT_STATUS_CODE"
			.IsValueType = True
			.IsRequired = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Product Status Code"
			.Description = "This code property displays the Product Status cod."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
		End With
		objSchema.Add(objProductStatusCode)
#End Region

#Region " ProductStatusDate Property Definition "
		' Date properties use DateValuePropertyInfo with the .NET DateTime type and the lowercase
		' datetime type reference, and none of them sets a default.
		Dim objProductStatusDate As New DateValuePropertyInfo
		With objProductStatusDate
			.Name = "ProductStatusDate"
			.ColumnName = "PRODUCT_STATUS_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Status Date"
			.Description = "This value property displays the product status date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objProductStatusDate)
#End Region

#Region " UnitOfMeasureCode Property Definition "
		' UnitOfMeasureCode is optional and draws from the UNIT_OF_MEASURE set under the literal
		' ORD subsystem.
		Dim objUnitOfMeasureCode As New CodePropertyInfo
		With objUnitOfMeasureCode
			.Name = "UnitOfMeasureCode"
			.ColumnName = "UNIT_OF_MEASURE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Unit Of Measure"
			.Description = "Unit Of Measure"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "UNIT_OF_MEASURE", False))
		End With
		objSchema.Add(objUnitOfMeasureCode)
#End Region

#Region " QuantityPerUnit Property Definition "
		' QuantityPerUnit is the only Integer-typed property in this schema; the other
		' whole-number properties use Long.
		Dim objQuantityPerUnit As New IntegerValuePropertyInfo
		With objQuantityPerUnit
			.Name = "QuantityPerUnit"
			.ColumnName = "QUANTITY_PER_UNIT"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Quantity"
			.Description = "This value property displays the quantity per unit."
			.IsValueType = True
			' The declared range, -999,999 to 999,999, is symmetric and well inside Integer's
			' limit of about 2.1 billion, so negative quantities are allowed by the declaration.
			.MinValue = -999999
			.MaxValue = 999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objQuantityPerUnit)
#End Region

#Region " AvailableToOrdersFlag Property Definition "
		' AvailableToOrdersFlag defaults to False, so a new product begins with this flag off
		' until it is set.
		Dim objAvailableToOrdersFlag As New BooleanValuePropertyInfo
		With objAvailableToOrdersFlag
			.Name = "AvailableToOrdersFlag"
			.ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Available To Orders Flag"
			.Description = "Available To Orders Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAvailableToOrdersFlag)
#End Region

#Region " AvailableDate Property Definition "
		' AvailableDate and ExpirationDate share the same shape and are independent properties;
		' nothing in this schema ties one to the other.
		Dim objAvailableDate As New DateValuePropertyInfo
		With objAvailableDate
			.Name = "AvailableDate"
			.ColumnName = "AVAILABLE_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Available Date"
			.Description = "Available Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAvailableDate)
#End Region

#Region " ExpirationDate Property Definition "
		Dim objExpirationDate As New DateValuePropertyInfo
		With objExpirationDate
			.Name = "ExpirationDate"
			.ColumnName = "EXPIRATION_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Expiration Date"
			.Description = "Expiration Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objExpirationDate)
#End Region

#Region " RenewableFlag Property Definition "
		' RenewableFlag and ReturnableFlag are independent Booleans, each defaulting to False.
		Dim objRenewableFlag As New BooleanValuePropertyInfo
		With objRenewableFlag
			.Name = "RenewableFlag"
			.ColumnName = "RENEWABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Renewable Flag"
			.Description = "Indicates product can be renewed"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objRenewableFlag)
#End Region

#Region " ReturnableFlag Property Definition "
		Dim objReturnableFlag As New BooleanValuePropertyInfo
		With objReturnableFlag
			.Name = "ReturnableFlag"
			.ColumnName = "RETURNABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Returnable Flag"
			.Description = "Returnable Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objReturnableFlag)
#End Region

#Region " StandingOrderBackissFlag Property Definition "
		' The property, column and caption keep the name StandingOrderBackissFlag as written; code
		' elsewhere reaches it by this exact name.
		Dim objStandingOrderBackissFlag As New BooleanValuePropertyInfo
		With objStandingOrderBackissFlag
			.Name = "StandingOrderBackissFlag"
			.ColumnName = "STANDING_ORDER_BACKISS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Standing Order Backiss Flag"
			.Description = "Standing Order Backiss Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objStandingOrderBackissFlag)
#End Region

#Region " LastSoldDate Property Definition "
		' LastSoldDate is a plain optional date alongside the two sold-quantity counters that
		' follow.
		Dim objLastSoldDate As New DateValuePropertyInfo
		With objLastSoldDate
			.Name = "LastSoldDate"
			.ColumnName = "LAST_SOLD_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Last Sold Date"
			.Description = "Last Sold Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objLastSoldDate)
#End Region

#Region " CumSoldQuantity Property Definition "
		' Long is needed because the declared bounds exceed Integer's range: 9,999,999,999 is more
		' than four times 2,147,483,647.
		Dim objCumSoldQuantity As New LongValuePropertyInfo
		With objCumSoldQuantity
			.Name = "CumSoldQuantity"
			.ColumnName = "CUM_SOLD_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Cum Sold Quantity"
			.Description = "Cum Sold Quantity"
			.IsValueType = True
			' The bounds run from -9,999,999,999 to 9,999,999,999, so a negative running total is
			' within the declared range.
			.MinValue = -9999999999
			.MaxValue = 9999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "QUANTITY"
		End With
		objSchema.Add(objCumSoldQuantity)
#End Region

#Region " YtdSoldQuantity Property Definition "
		' YtdSoldQuantity repeats CumSoldQuantity's Long type, bounds and QUANTITY type reference.
		Dim objYtdSoldQuantity As New LongValuePropertyInfo
		With objYtdSoldQuantity
			.Name = "YtdSoldQuantity"
			.ColumnName = "YTD_SOLD_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ytd Sold Quantity"
			.Description = "Ytd Sold Quantity"
			.IsValueType = True
			.MinValue = -9999999999
			.MaxValue = 9999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "QUANTITY"
		End With
		objSchema.Add(objYtdSoldQuantity)
#End Region

#Region " DescriptionTextId Property Definition "
		' DescriptionTextId holds a Long ID with the NUMERIC_ID type reference, but its range
		' reaches -999999999999, unlike ProductId's lower bound of 0.
		Dim objDescriptionTextId As New LongValuePropertyInfo
		With objDescriptionTextId
			.Name = "DescriptionTextId"
			.ColumnName = "DESCRIPTION_TEXT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Description Text Id"
			.Description = "Description Text Id"
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objDescriptionTextId)
#End Region

#Region " CampaignExclusiveFlag Property Definition "
		' CampaignExclusiveFlag, FundExclusiveFlag and AppealExclusiveFlag sit beside the
		' Campaign, Fund and Appeal code properties defined later, but the schema does not link
		' the flags to them.
		Dim objCampaignExclusiveFlag As New BooleanValuePropertyInfo
		With objCampaignExclusiveFlag
			.Name = "CampaignExclusiveFlag"
			.ColumnName = "CAMPAIGN_EXCLUSIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Campaign Exclusive Flag"
			.Description = "Campaign Exclusive Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objCampaignExclusiveFlag)
#End Region

#Region " FundExclusiveFlag Property Definition "
		Dim objFundExclusiveFlag As New BooleanValuePropertyInfo
		With objFundExclusiveFlag
			.Name = "FundExclusiveFlag"
			.ColumnName = "FUND_EXCLUSIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Fund Exclusive Flag"
			.Description = "Fund Exclusive Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objFundExclusiveFlag)
#End Region

#Region " AppealExclusiveFlag Property Definition "
		Dim objAppealExclusiveFlag As New BooleanValuePropertyInfo
		With objAppealExclusiveFlag
			.Name = "AppealExclusiveFlag"
			.ColumnName = "APPEAL_EXCLUSIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Appeal Exclusive Flag"
			.Description = "Appeal Exclusive Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAppealExclusiveFlag)
#End Region

#Region " ValidFlag Property Definition "
		' ValidFlag defaults to False, so a record built from defaults alone is not flagged valid.
		Dim objValidFlag As New BooleanValuePropertyInfo
		With objValidFlag
			.Name = "ValidFlag"
			.ColumnName = "VALID_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Valid"
			.Description = "Valid"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objValidFlag)
#End Region

#Region " AddedBy Property Definition "
		' AddedBy is required, holds up to 20 characters and uses the USER_ID type reference, the
		' same as ChangedBy.
		Dim objAddedBy As New StringValuePropertyInfo
		With objAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			' Applies the uppercase rule named Upper, the same member used by ChangedBy and
			' CourseCode; OrganizationId, OrganizationUnitId and ExamCode use the member named
			' Uppercase.
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objAddedBy)
#End Region

#Region " AddedOn Property Definition "
		' AddedOn maps to the ADDDATE column; the audit column names here do not follow the
		' property names, so use ColumnName when writing SQL.
		Dim objAddedOn As New DateValuePropertyInfo
		With objAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAddedOn)
#End Region

#Region " ChangedBy Property Definition "
		' ChangedBy mirrors AddedBy except that it is optional, so a record that has never been
		' changed can leave it empty.
		Dim objChangedBy As New StringValuePropertyInfo
		With objChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objChangedBy)
#End Region

#Region " ChangedOn Property Definition "
		' ChangedOn maps to MODDATE, paired with ChangedBy on MODOPER.
		Dim objChangedOn As New DateValuePropertyInfo
		With objChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objChangedOn)
#End Region

#Region " ConcurrencyId Property Definition "
		' ConcurrencyId is a Long counter with its own CONCURRENCY_ID type reference.
		Dim objConcurrencyId As New LongValuePropertyInfo
		With objConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "Concurrency Id"
			.IsValueType = True
			' Defaults to 0, which is also the declared minimum, so a new record starts at the
			' bottom of the range up to 999999999999.
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objConcurrencyId)
#End Region

#Region " ProductUrl Property Definition "
		' ProductUrl is limited to 150 characters and uses the URL type reference.
		Dim objProductUrl As New StringValuePropertyInfo
		With objProductUrl
			.Name = "ProductUrl"
			.ColumnName = "PRODUCT_URL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Url"
			.Description = "Product Url"
			.IsValueType = True
			.MaxLength = 150
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "URL"
		End With
		objSchema.Add(objProductUrl)
#End Region

#Region " CreateTransactionFlag Property Definition "
		' The caption Create Txn is shown in place of the property name; callers that look up
		' properties by name use CreateTransactionFlag.
		Dim objCreateTransactionFlag As New BooleanValuePropertyInfo
		With objCreateTransactionFlag
			.Name = "CreateTransactionFlag"
			.ColumnName = "CREATE_TRANSACTION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Create Txn"
			.Description = "This value property allows for the setting of the Create Transaction flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objCreateTransactionFlag)
#End Region

#Region " MembersOnlyFlag Property Definition "
		' The caption reads Require Member Only Registrations, while the property and column are
		' MembersOnlyFlag and MEMBERS_ONLY_FLAG.
		Dim objMembersOnlyFlag As New BooleanValuePropertyInfo
		With objMembersOnlyFlag
			.Name = "MembersOnlyFlag"
			.ColumnName = "MEMBERS_ONLY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Require Member Only Registrations"
			.Description = "This value property allows for the setting of the Members Only flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objMembersOnlyFlag)
#End Region

#Region " DirectPriceUpdateFlag Property Definition "
		' The caption reads Allow Price Update for DirectPriceUpdateFlag; the default is False.
		Dim objDirectPriceUpdateFlag As New BooleanValuePropertyInfo
		With objDirectPriceUpdateFlag
			.Name = "DirectPriceUpdateFlag"
			.ColumnName = "DIRECT_PRICE_UPDATE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Price Update"
			.Description = "This value property allows for the setting of the Direct Price Update flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objDirectPriceUpdateFlag)
#End Region

#Region " PackageSelectionTypeCode Property Definition "
		' PackageSelectionTypeCode draws from the PACKAGE_SELECTION_TYPE set under the literal PCK
		' subsystem with a False flag.
		Dim objPackageSelectionTypeCode As New CodePropertyInfo
		With objPackageSelectionTypeCode
			.Name = "PackageSelectionTypeCode"
			.ColumnName = "PACKAGE_SELECTION_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Package Selection Type Code"
			.Description = "Package Selection Type Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "PCK", False))
			.Parameters.Add(New CodeParameter("Type", "PACKAGE_SELECTION_TYPE", False))
		End With
		objSchema.Add(objPackageSelectionTypeCode)
#End Region

#Region " EligibleForCommissionFlag Property Definition "
		' The caption reads Eligible For Sales Commission, distinguishing this flag from
		' EligibleForAgencyCommissionFlag defined later.
		Dim objEligibleForCommissionFlag As New BooleanValuePropertyInfo
		With objEligibleForCommissionFlag
			.Name = "EligibleForCommissionFlag"
			.ColumnName = "ELIGIBLE_FOR_COMMISSION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Eligible For Sales Commission"
			.Description = "This value property allows for the setting of the Eligible for Commission flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objEligibleForCommissionFlag)
#End Region

#Region " SegmentRuleCode Property Definition "
		' SegmentRuleCode draws from the SEGMENT_RULE set under the literal CUS subsystem, the
		' only code property here using that subsystem.
		Dim objSegmentRuleCode As New CodePropertyInfo
		With objSegmentRuleCode
			.Name = "SegmentRuleCode"
			.ColumnName = "SEGMENT_RULE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Segment Rule Code"
			.Description = "Segment Rule Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
		End With
		objSchema.Add(objSegmentRuleCode)
#End Region

#Region " SegmentQualifier1 Property Definition "
		' SegmentQualifier1 and SegmentQualifier2 are identical 50-character strings with the
		' MEDIUM_DESCRIPTION type reference.
		Dim objSegmentQualifier1 As New StringValuePropertyInfo
		With objSegmentQualifier1
			.Name = "SegmentQualifier1"
			.ColumnName = "SEGMENT_QUALIFIER1"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Segment Qualifier1"
			.Description = "Segment Qualifier1"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objSegmentQualifier1)
#End Region

#Region " SegmentQualifier2 Property Definition "
		Dim objSegmentQualifier2 As New StringValuePropertyInfo
		With objSegmentQualifier2
			.Name = "SegmentQualifier2"
			.ColumnName = "SEGMENT_QUALIFIER2"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Segment Qualifier2"
			.Description = "Segment Qualifier2"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objSegmentQualifier2)
#End Region

#Region " SegmentControlFlag Property Definition "
		' SegmentControlFlag defaults to False like the other flags.
		Dim objSegmentControlFlag As New BooleanValuePropertyInfo
		With objSegmentControlFlag
			.Name = "SegmentControlFlag"
			.ColumnName = "SEGMENT_CONTROL_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Segment Control Flag"
			.Description = "This value property allows for the setting of the Segment Control flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objSegmentControlFlag)
#End Region

#Region " SegmentDescription Property Definition "
		' The property is SegmentDescription on column SEGMENT_DESCR, but its caption is just
		' Description, up to 255 characters.
		Dim objSegmentDescription As New StringValuePropertyInfo
		With objSegmentDescription
			.Name = "SegmentDescription"
			.ColumnName = "SEGMENT_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.MaxLength = 255
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "LONG_DESCRIPTION"
		End With
		objSchema.Add(objSegmentDescription)
#End Region

#Region " Subsystem Property Definition "
		' Subsystem is required; several list relationships below, GLSubsystemAccountDefaults,
		' SubsystemRateDefaults, RevenueAccountPairs and ProductClassText, match on this property
		' by name.
		Dim objSubsystem As New CodePropertyInfo
		With objSubsystem
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.IsValueType = True
			.IsRequired = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			' Its Type is AppSubsystem rather than AppCode, and it has no Parameters, unlike the
			' code properties above that select a code set.
			.Type = GetType(AppSubsystem)
			.Caption = "Subsystem"
			.Description = "Subsystem"
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSubsystem)
#End Region

#Region " ProductSubLine Property Definition "
		' The caption calls ProductSubLine the product's sub-title; it uses the COMMENTS_SHORT
		' type reference and sets no MaxLength.
		Dim objProductSubLine As New StringValuePropertyInfo
		With objProductSubLine
			.Name = "ProductSubLine"
			.ColumnName = "PRODUCT_SUB_LINE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Sub-Title"
			.Description = "This value property displays the product's sub-title."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "COMMENTS_SHORT"
		End With
		objSchema.Add(objProductSubLine)
#End Region

#Region " Appeal Property Definition "
		' Appeal is a code property whose Type is AppealList; it is the match value for the
		' AppealInfo relationship.
		Dim objAppeal As New CodePropertyInfo
		With objAppeal
			.Name = "Appeal"
			.ColumnName = "APPEAL"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			' The code type here is a list type, not AppCode, and no Parameters are added.
			.Type = GetType(AppealList)
			.Caption = "Appeal"
			.Description = ""
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAppeal)
#End Region

#Region " Campaign Property Definition "
		' Campaign follows the Appeal pattern with CampaignList; both CampaignInfo and
		' ParentCampaignInfo match on it.
		Dim objCampaign As New CodePropertyInfo
		With objCampaign
			.Name = "Campaign"
			.ColumnName = "CAMPAIGN"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(CampaignList)
			.Caption = "Campaign"
			.Description = ""
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCampaign)
#End Region

#Region " Fund Property Definition "
		' Fund follows the same pattern with FundList; FundInfo and ParentFundInfo both match on
		' it.
		Dim objFund As New CodePropertyInfo
		With objFund
			.Name = "Fund"
			.ColumnName = "FUND"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(FundList)
			.Caption = "Fund"
			.Description = ""
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFund)
#End Region

#Region " CourseCode Property Definition "
		' CourseCode is the match value for the CourseInfo relationship, together with the
		' organization pair.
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
		' ExamCode shares the CODE_CODE type reference with CourseCode and adds a 24-character
		' limit.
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

#Region " ZeroPriceFlag Property Definition "
		' ZeroPriceFlag maps to the ZEROPRICE_FLAG column, written without the underscore that the
		' property name suggests.
		Dim objZeroPriceFlag As New BooleanValuePropertyInfo
		With objZeroPriceFlag
			.Name = "ZeroPriceFlag"
			.ColumnName = "ZEROPRICE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Zero Price"
			.Description = "This value property allows for the setting of the Zero Price flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objZeroPriceFlag)
#End Region

#Region " EligibleForAgencyCommissionFlag Property Definition "
		' EligibleForAgencyCommissionFlag uses the longest column name in this schema,
		' ELIGIBLE_FOR_AGENCY_COMMISSION_FLAG.
		Dim objEligibleForAgencyCommissionFlag As New BooleanValuePropertyInfo
		With objEligibleForAgencyCommissionFlag
			.Name = "EligibleForAgencyCommissionFlag"
			.ColumnName = "ELIGIBLE_FOR_AGENCY_COMMISSION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Eligible For Agency Commission"
			.Description = "This value property allows for the setting of the Eligible For Agency Commission flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objEligibleForAgencyCommissionFlag)
#End Region

#Region " ProductManagerEmail Property Definition "
		' ProductManagerEmail uses the EMAIL_ADDRESS type reference and sets no MaxLength.
		Dim objProductManagerEmail As New StringValuePropertyInfo
		With objProductManagerEmail
			.Name = "ProductManagerEmail"
			.ColumnName = "PRODUCT_MGR_EMAIL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Product Manager Email"
			.Description = "This value property displays product manager's email."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objProductManagerEmail)
#End Region

#Region " HasAssignedSalesRepFlag Property Definition "
		' HasAssignedSalesRepFlag defaults to False, so no assignment is indicated until the flag
		' is set.
		Dim objHasAssignedSalesRepFlag As New BooleanValuePropertyInfo
		With objHasAssignedSalesRepFlag
			.Name = "HasAssignedSalesRepFlag"
			.ColumnName = "HAS_ASSIGNED_SALES_REP_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Has Assigned Sales Rep"
			.Description = "This value property, when set to True, designates that a sales representative has been assigned to the selected product."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objHasAssignedSalesRepFlag)
#End Region

#Region " IsDonationFlag Property Definition "
		' The property IsDonationFlag maps to the column DONATION_FLAG, so the property and column
		' names do not match one to one.
		Dim objIsDonationFlag As New BooleanValuePropertyInfo
		With objIsDonationFlag
			.Name = "IsDonationFlag"
			.ColumnName = "DONATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Is a Donation"
			.Description = "This value property displays if the order was a donation or not."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objIsDonationFlag)
#End Region

#Region " CurrencyLockCode Property Definition "
		' CurrencyLockCode is a code property typed AvailableCurrencyCode, with no Parameters; its
		' caption is Currency Code.
		Dim objCurrencyLockCode As New CodePropertyInfo
		With objCurrencyLockCode
			.Name = "CurrencyLockCode"
			.ColumnName = "CURRENCY_LOCK_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AvailableCurrencyCode)
			.Caption = "Currency Code"
			.Description = "The Currency this product is locked into"
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCurrencyLockCode)
#End Region

#Region " OnePriceOnlyFlag Property Definition "
		' OnePriceOnlyFlag defaults to False, so by default the flag does not restrict a product
		' to one price.
		Dim objOnePriceOnlyFlag As New BooleanValuePropertyInfo
		With objOnePriceOnlyFlag
			.Name = "OnePriceOnlyFlag"
			.ColumnName = "ONE_PRICE_ONLY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "One Price Only"
			.Description = "If Checked allows user to set only one price"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objOnePriceOnlyFlag)
#End Region

#Region " ExcludeFromDiscountFlag Property Definition "
		' ExcludeFromDiscountFlag defaults to False, so a product starts out not marked for
		' exclusion from discount calculations.
		Dim objExcludeFromDiscountFlag As New BooleanValuePropertyInfo
		With objExcludeFromDiscountFlag
			.Name = "ExcludeFromDiscountFlag"
			.ColumnName = "EXCLUDE_FROM_DISCOUNT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exclude from Discount"
			.Description = "Property to control whether product has to be included in discount calculations or not"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objExcludeFromDiscountFlag)
#End Region

#Region " PrimarySearchGroup Property Definition "
		' PrimarySearchGroup uses the generic varchar type reference and a 12-character limit.
		Dim objPrimarySearchGroup As New StringValuePropertyInfo
		With objPrimarySearchGroup
			.Name = "PrimarySearchGroup"
			.ColumnName = "PRIMARY_SEARCH_GROUP"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Search Group"
			.Description = "This value property disaplsy the primary search group."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objPrimarySearchGroup)
#End Region

#Region " MeetingBadgeConfigMasterId Property Definition "
		' MeetingBadgeConfigMasterId is the join value for BadgeInfo, the one list keyed on
		' something other than ProductId or the organization pair.
		Dim objMeetingBadgeConfigMasterId As New LongValuePropertyInfo
		With objMeetingBadgeConfigMasterId
			.Name = "MeetingBadgeConfigMasterId"
			.ColumnName = "MTG_BADGE_CONFIG_MASTER_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Meeting Badge Config Master Id"
			.Description = "Meeting Badge Config Master Id"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "numeric"
		End With
		objSchema.Add(objMeetingBadgeConfigMasterId)
#End Region

#Region " QuestionnaireTitle Property Definition "
		' QuestionnaireTitle shares ShortName's 500-character limit and PRODUCT_MEDIUM_DESCRIPTION
		' type reference.
		Dim objQuestionnaireTitle As New StringValuePropertyInfo
		With objQuestionnaireTitle
			.Name = "QuestionnaireTitle"
			.ColumnName = "QUESTIONNAIRE_TITLE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Questionnaire Title"
			.Description = "Questionnaire Title"
			.IsValueType = True
			.MaxLength = 500
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objQuestionnaireTitle)
#End Region

#Region " QuestionnaireActiveFlag Property Definition "
		' QuestionnaireActiveFlag defaults to False and sets no TypeRef.
		Dim objQuestionnaireActiveFlag As New BooleanValuePropertyInfo
		With objQuestionnaireActiveFlag
			.Name = "QuestionnaireActiveFlag"
			.ColumnName = "QUESTIONNAIRE_ACTIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Questionnaire Active Flag"
			.Description = "This value property displays the questionnaire active flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objQuestionnaireActiveFlag)
#End Region

#Region " EligibleForFreeShipping Property Definition "
		' The property is EligibleForFreeShipping, without the Flag suffix, but its column is
		' ELIGIBLE_FOR_FREE_SHIPPING_FLAG.
		Dim objEligibleForFreeShipping As New BooleanValuePropertyInfo
		With objEligibleForFreeShipping
			.Name = "EligibleForFreeShipping"
			.ColumnName = "ELIGIBLE_FOR_FREE_SHIPPING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Eligible For Free Shipping"
			.Description = "Eligible For Free Shipping"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objEligibleForFreeShipping)
#End Region

#Region " CCBillingDescription Property Definition "
		' The four credit-card billing strings have separate limits: 25 for this description, 13
		' for phone and URL, 35 for city.
		Dim objCCBillingDescription As New StringValuePropertyInfo
		With objCCBillingDescription
			.Name = "CCBillingDescription"
			.ColumnName = "CREDIT_CARD_BILLING_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Billing Description"
			.Description = "This value property displays the credit card billing description"
			.IsValueType = True
			.MaxLength = 25
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objCCBillingDescription)
#End Region

#Region " CCPhoneBillingDescription Property Definition "
		' The caption is just Phone; the 13-character limit applies to the whole stored value.
		Dim objCCPhoneBillingDescription As New StringValuePropertyInfo
		With objCCPhoneBillingDescription
			.Name = "CCPhoneBillingDescription"
			.ColumnName = "CREDIT_CARD_PHONE_BILLING_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Phone"
			.Description = "This value property displays phone for credit card billing description"
			.IsValueType = True
			.MaxLength = 13
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objCCPhoneBillingDescription)
#End Region

#Region " CCURLBillingDescription Property Definition "
		' The caption is URL, and this uses varchar rather than the URL type reference that
		' ProductUrl uses, with a 13-character limit.
		Dim objCCURLBillingDescription As New StringValuePropertyInfo
		With objCCURLBillingDescription
			.Name = "CCURLBillingDescription"
			.ColumnName = "CREDIT_CARD_URL_BILLING_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "URL"
			.Description = "This value property displays url for credit card billing description"
			.IsValueType = True
			.MaxLength = 13
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objCCURLBillingDescription)
#End Region

#Region " CCCityBillingDescription Property Definition "
		' The city part allows 35 characters, the longest of the four credit-card billing fields.
		Dim objCCCityBillingDescription As New StringValuePropertyInfo
		With objCCCityBillingDescription
			.Name = "CCCityBillingDescription"
			.ColumnName = "CREDIT_CARD_CITY_BILLING_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "City"
			.Description = "This value property displays the city for credit card billing description"
			.IsValueType = True
			.MaxLength = 35
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objCCCityBillingDescription)
#End Region

#Region " UseProductClassConfTextFlag Property Definition "
		' UseProductClassConfTextFlag defaults to False and sets no TypeRef.
		Dim objUseProductClassConfTextFlag As New BooleanValuePropertyInfo
		With objUseProductClassConfTextFlag
			.Name = "UseProductClassConfTextFlag"
			.ColumnName = "USE_PRODUCT_CLASS_CONF_TEXT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Use Product Class Conf Text Flag"
			.Description = "This value property displays the use product class conf text flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objUseProductClassConfTextFlag)
#End Region

#Region " OrderConfText Property Definition "
		' OrderConfText sets neither MaxLength nor TypeRef.
		Dim objOrderConfText As New StringValuePropertyInfo
		With objOrderConfText
			.Name = "OrderConfText"
			.ColumnName = "ORDER_CONF_TEXT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Conf Text"
			.Description = "This value property displays the order conf text."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOrderConfText)
#End Region

#Region " BadgeInfo List Property Definition "
		' List properties start here. Each uses ListPropertyInfo with
		' PropertyTypeEnum.ListProperty, IsValueType False and a Relationship that names the
		' target collection, its bounds and the property pairs used to match records.
		Dim lstBadgeInfo As New ListPropertyInfo
		With lstBadgeInfo
			.Name = "BadgeInfo"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Badge Info"
			.Description = "This list property displays the badge info."
			.IsValueType = False
			' For lists with MaxOccurs 0 in this schema, Type and TargetCollectionInterface are
			' the same collection interface.
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Matches on MeetingBadgeConfigMasterId rather than ProductId, so the badge list
			' follows that value; a product with no value set there has nothing to match on.
			.Relationship.Add(New RelationshipPair("MeetingBadgeConfigMasterId", "MeetingBadgeConfigMasterId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBadgeInfo)
#End Region

#Region " CertificationCustomerCertifications List Property Definition "
		' CertificationCustomerCertifications is a one-to-many list joined on ProductId.
		Dim lstCertificationCustomerCertifications As New ListPropertyInfo
		With lstCertificationCustomerCertifications
			.Name = "CertificationCustomerCertifications"
			.Type = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Certification Customer Certifications"
			.Description = "This list property displays the certification customer certifications."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Every RelationshipPair in this method passes True and ValuePropogationFlags.None.
			' The first argument names a property on this schema, the second a property on the
			' target.
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCertificationCustomerCertifications)
#End Region

#Region " FacilityProductOptions List Property Definition "
		' FacilityProductOptions follows the standard open list pattern: MinOccurs 0, MaxOccurs 0,
		' OneToMany on ProductId.
		Dim lstFacilityProductOptions As New ListPropertyInfo
		With lstFacilityProductOptions
			.Name = "FacilityProductOptions"
			.Type = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityProductOptions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Facility Product Options"
			.Description = "This list property displays the facility product options."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FacilityInfo.IFacilityProductOptions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFacilityProductOptions)
#End Region

#Region " FundRaisingCredits List Property Definition "
		' FundRaisingCredits is another open list joined on ProductId.
		Dim lstFundRaisingCredits As New ListPropertyInfo
		With lstFundRaisingCredits
			.Name = "FundRaisingCredits"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Credits"
			.Description = "This list property displays the fund raising credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingCredits)
#End Region

#Region " InventoryProduct List Property Definition "
		' InventoryProduct is declared one-to-many yet capped at one occurrence.
		Dim lstInventoryProduct As New ListPropertyInfo
		With lstInventoryProduct
			.Name = "InventoryProduct"
			.Type = GetType(Global.CALNENIX.API.InventoriedProductInfo.IInventoryProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Inventory Product"
			.Description = "This list property displays the inventory product."
			.IsValueType = False
			' For lists with MaxOccurs 1, Type is the single-item interface and the target is the
			' plural collection; keep these two paired if either is changed.
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.InventoriedProductInfo.IInventoryProducts)
			.Relationship.MinOccurs = 0
			' MinOccurs 0 with MaxOccurs 1 bounds the list to zero or one matching records.
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstInventoryProduct)
#End Region

#Region " MembershipProduct List Property Definition "
		' MembershipProduct repeats the InventoryProduct pattern: singular Type, plural target, at
		' most one record.
		Dim lstMembershipProduct As New ListPropertyInfo
		With lstMembershipProduct
			.Name = "MembershipProduct"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Product"
			.Description = "This list property displays the membership product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipProduct)
#End Region

#Region " MeetingProduct List Property Definition "
		' MeetingProduct likewise yields at most one record on ProductId.
		Dim lstMeetingProduct As New ListPropertyInfo
		With lstMeetingProduct
			.Name = "MeetingProduct"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Meeting Product"
			.Description = "This list property displays the meeting product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMeetingProduct)
#End Region

#Region " Accounts List Property Definition "
		' Accounts, and the ProductInfo lists that follow, join child rows to this product on
		' ProductId alone.
		Dim lstAccounts As New ListPropertyInfo
		With lstAccounts
			.Name = "Accounts"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductAccounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Accounts"
			.Description = "This list property displays the accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductAccounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAccounts)
#End Region

#Region " Categories List Property Definition "
		' Categories is an open one-to-many list on ProductId.
		Dim lstCategories As New ListPropertyInfo
		With lstCategories
			.Name = "Categories"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductCategories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Categories"
			.Description = "This list property displays the categories."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductCategories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCategories)
#End Region

#Region " Components List Property Definition "
		' Components is an open one-to-many list on ProductId.
		Dim lstComponents As New ListPropertyInfo
		With lstComponents
			.Name = "Components"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductComponents)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Components"
			.Description = "This list property displays the components."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductComponents)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstComponents)
#End Region

#Region " Education List Property Definition "
		' The single-item type is IProductEducation and the collection target is
		' IProductEducationList; the list is capped at one record.
		Dim lstEducation As New ListPropertyInfo
		With lstEducation
			.Name = "Education"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductEducation)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Education"
			.Description = "This list property displays the education."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductEducationList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEducation)
#End Region

#Region " Files List Property Definition "
		' Files is an open one-to-many list on ProductId.
		Dim lstFiles As New ListPropertyInfo
		With lstFiles
			.Name = "Files"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductFiles)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Files"
			.Description = "This list property displays the files."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductFiles)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFiles)
#End Region

#Region " Keywords List Property Definition "
		' Keywords is an open one-to-many list on ProductId.
		Dim lstKeywords As New ListPropertyInfo
		With lstKeywords
			.Name = "Keywords"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductKeywords)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Keywords"
			.Description = "This list property displays the keywords."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductKeywords)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstKeywords)
#End Region

#Region " PaymentSchedules List Property Definition "
		' PaymentSchedules is an open one-to-many list on ProductId.
		Dim lstPaymentSchedules As New ListPropertyInfo
		With lstPaymentSchedules
			.Name = "PaymentSchedules"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductPaymentSchedules)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Payment Schedules"
			.Description = "This list property displays the payment schedules."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductPaymentSchedules)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPaymentSchedules)
#End Region

#Region " PricingList List Property Definition "
		' PricingList names a collection type; Type and target are the same interface.
		Dim lstPricingList As New ListPropertyInfo
		With lstPricingList
			.Name = "PricingList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductPricingList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Pricing List"
			.Description = "This list property displays the pricing list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductPricingList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPricingList)
#End Region

#Region " QuickPicks List Property Definition "
		' QuickPicks is an open one-to-many list on ProductId.
		Dim lstQuickPicks As New ListPropertyInfo
		With lstQuickPicks
			.Name = "QuickPicks"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductQuickPicks)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Quick Picks"
			.Description = "This list property displays the quick picks."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductQuickPicks)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstQuickPicks)
#End Region

#Region " RateCodes List Property Definition "
		' RateCodes is an open one-to-many list on ProductId.
		Dim lstRateCodes As New ListPropertyInfo
		With lstRateCodes
			.Name = "RateCodes"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRateCodes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Rate Codes"
			.Description = "This list property displays the rate codes."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRateCodes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRateCodes)
#End Region

#Region " RelatedCustomers List Property Definition "
		' RelatedCustomers is an open one-to-many list on ProductId.
		Dim lstRelatedCustomers As New ListPropertyInfo
		With lstRelatedCustomers
			.Name = "RelatedCustomers"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Related Customers"
			.Description = "This list property displays the related customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelatedCustomers)
#End Region

#Region " Relations List Property Definition "
		' Relations is an open one-to-many list on ProductId.
		Dim lstRelations As New ListPropertyInfo
		With lstRelations
			.Name = "Relations"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRelations)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Relations"
			.Description = "This list property displays the relations."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRelations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelations)
#End Region

#Region " Shippings List Property Definition "
		' Shippings is an open one-to-many list on ProductId.
		Dim lstShippings As New ListPropertyInfo
		With lstShippings
			.Name = "Shippings"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductShippings)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Shippings"
			.Description = "This list property displays the shippings."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductShippings)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShippings)
#End Region

#Region " CancellationFees List Property Definition "
		' The property is named CancellationFees while the interface it uses is
		' IProductCancelFees.
		Dim lstCancellationFees As New ListPropertyInfo
		With lstCancellationFees
			.Name = "CancellationFees"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductCancelFees)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Cancellation Fees"
			.Description = "This list property displays the cancellation fees."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductCancelFees)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCancellationFees)
#End Region

#Region " TextList List Property Definition "
		' TextList is the first of several lists over IProductTextList. RelatedTextList,
		' WebShortTextList, WebLongTextList, ProductDescriptionTextList and WebThankYouTextList
		' define the same relationship and differ here only in name, caption and description.
		Dim lstTextList As New ListPropertyInfo
		With lstTextList
			.Name = "TextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Text List"
			.Description = "This list property displays the text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTextList)
#End Region

#Region " WebControl List Property Definition "
		' WebControl is singular with the plural IProductWebControls as target, capped at one
		' record.
		Dim lstWebControl As New ListPropertyInfo
		With lstWebControl
			.Name = "WebControl"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductWebControl)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Control"
			.Description = "This list property displays the web control."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductWebControls)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebControl)
#End Region

#Region " SubscriptionProduct List Property Definition "
		' SubscriptionProduct yields at most one record on ProductId.
		Dim lstSubscriptionProduct As New ListPropertyInfo
		With lstSubscriptionProduct
			.Name = "SubscriptionProduct"
			.Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Product"
			.Description = "This list property displays the subscription product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubscriptionProduct)
#End Region

#Region " TranscriptPrograms List Property Definition "
		' TranscriptPrograms is an open one-to-many list on ProductId.
		Dim lstTranscriptPrograms As New ListPropertyInfo
		With lstTranscriptPrograms
			.Name = "TranscriptPrograms"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Programs"
			.Description = "This list property displays the transcript programs."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptPrograms)
#End Region

#Region " ExhibitionProduct List Property Definition "
		' ExhibitionProduct yields at most one record on ProductId.
		Dim lstExhibitionProduct As New ListPropertyInfo
		With lstExhibitionProduct
			.Name = "ExhibitionProduct"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Product"
			.Description = "This list property displays the exhibition product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionProduct)
#End Region

#Region " AdvertisingProduct List Property Definition "
		' AdvertisingProduct yields at most one record on ProductId.
		Dim lstAdvertisingProduct As New ListPropertyInfo
		With lstAdvertisingProduct
			.Name = "AdvertisingProduct"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Product"
			.Description = "This list property displays the advertising product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingProduct)
#End Region

#Region " ApplicationEventProducts List Property Definition "
		' ApplicationEventProducts is an open one-to-many list on ProductId.
		Dim lstApplicationEventProducts As New ListPropertyInfo
		With lstApplicationEventProducts
			.Name = "ApplicationEventProducts"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventProducts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Event Products"
			.Description = "This list property displays the application event products."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationEventProducts)
#End Region

#Region " HotelBlockingMasters List Property Definition "
		' HotelBlockingMasters is an open one-to-many list on ProductId.
		Dim lstHotelBlockingMasters As New ListPropertyInfo
		With lstHotelBlockingMasters
			.Name = "HotelBlockingMasters"
			.Type = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Hotel Blocking Masters"
			.Description = "This list property displays the hotel blocking masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstHotelBlockingMasters)
#End Region

#Region " MeetingProductLocations List Property Definition "
		' MeetingProductLocations is an open one-to-many list on ProductId.
		Dim lstMeetingProductLocations As New ListPropertyInfo
		With lstMeetingProductLocations
			.Name = "MeetingProductLocations"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProductLocations)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Meeting Product Locations"
			.Description = "This list property displays the meeting product locations."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProductLocations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMeetingProductLocations)
#End Region

#Region " CampaignInfo List Property Definition "
		' CampaignInfo uses a three-part key instead of ProductId, so the campaign record is found
		' through the product's organization, unit and Campaign code.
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
			' The organization and unit pairs scope the match, so a campaign with the same code
			' under another organization or unit does not match.
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Pairs the Campaign code property with the target's Campaign; if Campaign is empty,
			' the key has no code to match.
			.Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
			' Declared OneToOne, unlike the ProductId lists above that are OneToMany even when
			' capped at one.
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCampaignInfo)
#End Region

#Region " FundInfo List Property Definition "
		' FundInfo keys on organization, unit and Fund, mirroring CampaignInfo.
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

#Region " AdvertisingMediaInfo List Property Definition "
		' The description says the media record's code is this product's parent product, which the
		' third pair encodes.
		Dim lstAdvertisingMediaInfo As New ListPropertyInfo
		With lstAdvertisingMediaInfo
			.Name = "AdvertisingMediaInfo"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Media Info"
			.Description = "This list property displays the media the product is sold in, whose code is its parent product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Maps ParentProduct to the target's MediaCode. Example: a ParentProduct of MAG01
			' matches the media record whose MediaCode is MAG01 in the same organization and unit.
			.Relationship.Add(New RelationshipPair("ParentProduct", "MediaCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingMediaInfo)
#End Region

#Region " AppealInfo List Property Definition "
		' AppealInfo keys on organization, unit and Appeal, mirroring CampaignInfo and FundInfo.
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

#Region " CourseInfo List Property Definition "
		' CourseInfo matches CourseCode within the product's organization and unit, at most one
		' course.
		Dim lstCourseInfo As New ListPropertyInfo
		With lstCourseInfo
			.Name = "CourseInfo"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCourse)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Course Info"
			.Description = "This list property displays the course info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCourses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("CourseCode", "CourseCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCourseInfo)
#End Region

#Region " ExhibhitionBooths List Property Definition "
		' The name and caption are spelled ExhibhitionBooths; the relationship is the same as
		' Booths and BoothsWithBoothNumber below.
		Dim lstExhibhitionBooths As New ListPropertyInfo
		With lstExhibhitionBooths
			.Name = "ExhibhitionBooths"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibhition Booths"
			.Description = "This list property displays the exhibhition booths."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibhitionBooths)
#End Region

#Region " GLSubsystemAccountDefaults List Property Definition "
		' GLSubsystemAccountDefaults keys on organization, unit and Subsystem, so products that
		' share these values reach the same defaults record.
		Dim lstGLSubsystemAccountDefaults As New ListPropertyInfo
		With lstGLSubsystemAccountDefaults
			.Name = "GLSubsystemAccountDefaults"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Subsystem Account Defaults"
			.Description = "This list property displays the gl subsystem account defaults."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Matches on the Subsystem property, whose type is AppSubsystem.
			.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLSubsystemAccountDefaults)
#End Region

#Region " SubsystemRateDefaults List Property Definition "
		' SubsystemRateDefaults uses the same organization, unit and Subsystem key as
		' GLSubsystemAccountDefaults but is open-ended and typed Lookup.
		Dim lstSubsystemRateDefaults As New ListPropertyInfo
		With lstSubsystemRateDefaults
			.Name = "SubsystemRateDefaults"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subsystem Rate Defaults"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.None))
			' Lookup is used for the composite-key lists that can return several shared records:
			' this one, RevenueAccountPairs, Orders and SubProductsWithParent.
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubsystemRateDefaults)
#End Region

#Region " RevenueAccountPairs List Property Definition "
		' RevenueAccountPairs shares SubsystemRateDefaults' key, so both lists are selected by the
		' same three values.
		Dim lstRevenueAccountPairs As New ListPropertyInfo
		With lstRevenueAccountPairs
			.Name = "RevenueAccountPairs"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Revenue Account Pairs"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRevenueAccountPairs)
#End Region

#Region " MemberGroup List Property Definition "
		' MemberGroup finds at most one membership group record in the product's organization and
		' unit.
		Dim lstMemberGroup As New ListPropertyInfo
		With lstMemberGroup
			.Name = "MemberGroup"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipGroup)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Member Group"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Maps ParentProduct to the target's MemberGroup, so a product whose parent is GOLD
			' matches the group GOLD within its organization and unit.
			.Relationship.Add(New RelationshipPair("ParentProduct", "MemberGroup", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMemberGroup)
#End Region

#Region " Orders List Property Definition "
		' Orders joins order details on ProductId but is typed Lookup, unlike the other ProductId
		' lists, which are OneToMany.
		Dim lstOrders As New ListPropertyInfo
		With lstOrders
			.Name = "Orders"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Orders"
			.Description = "This list property displays the orders."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrders)
#End Region

#Region " RevenueDistributions List Property Definition "
		' RevenueDistributions is an open one-to-many list on ProductId.
		Dim lstRevenueDistributions As New ListPropertyInfo
		With lstRevenueDistributions
			.Name = "RevenueDistributions"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRevenueDistributions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Revenue Distributions"
			.Description = "This list property displays the revenue distributions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRevenueDistributions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRevenueDistributions)
#End Region

#Region " Coupons List Property Definition "
		' Coupons is an open one-to-many list on ProductId.
		Dim lstCoupons As New ListPropertyInfo
		With lstCoupons
			.Name = "Coupons"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductCoupons)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Coupons"
			.Description = "This list property displays the coupons."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductCoupons)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCoupons)
#End Region

#Region " ParentProductInfo List Property Definition "
		' ParentProductInfo resolves this product's parent within the same Products schema, using
		' four pairs.
		Dim lstParentProductInfo As New ListPropertyInfo
		With lstParentProductInfo
			.Name = "ParentProductInfo"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Parent Product Info"
			.Description = "This list property displays the parent product info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Both this pair and the next take their value from ParentProduct. With ParentProduct
			' ABC, the target must have ProductCode ABC and ParentProduct ABC, in the same
			' organization and unit.
			.Relationship.Add(New RelationshipPair("ParentProduct", "ProductCode", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ParentProduct", "ParentProduct", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstParentProductInfo)
#End Region

#Region " SubProductsWithParent List Property Definition "
		' SubProductsWithParent runs the other way from ParentProductInfo, finding products that
		' name this one as their parent.
		Dim lstSubProductsWithParent As New ListPropertyInfo
		With lstSubProductsWithParent
			.Name = "SubProductsWithParent"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Sub Products With Parent"
			.Description = "This list property displays the sub products with parent."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Maps this ProductCode to the targets' ParentProduct. Example: a product with code
			' ABC returns every product in its organization and unit whose ParentProduct is ABC.
			.Relationship.Add(New RelationshipPair("ProductCode", "ParentProduct", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubProductsWithParent)
#End Region

#Region " Booths List Property Definition "
		' Booths is an open one-to-many list on ProductId over IExhibitionProductBooths.
		Dim lstBooths As New ListPropertyInfo
		With lstBooths
			.Name = "Booths"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Booths"
			.Description = "This list property displays the booths."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBooths)
#End Region

#Region " BoothsWithBoothNumber List Property Definition "
		' BoothsWithBoothNumber has the same type, target and ProductId relationship as Booths, as
		' defined here.
		Dim lstBoothsWithBoothNumber As New ListPropertyInfo
		With lstBoothsWithBoothNumber
			.Name = "BoothsWithBoothNumber"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Booths With Booth Number"
			.Description = "This list property displays the booths with booth number."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBoothsWithBoothNumber)
#End Region

#Region " RevenueDistributionMasters List Property Definition "
		' RevenueDistributionMasters is an open one-to-many list on ProductId.
		Dim lstRevenueDistributionMasters As New ListPropertyInfo
		With lstRevenueDistributionMasters
			.Name = "RevenueDistributionMasters"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRevenueDistributionMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Revenue Distribution Masters"
			.Description = "This list property displays the revenue distribution masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRevenueDistributionMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRevenueDistributionMasters)
#End Region

#Region " Transcript List Property Definition "
		' Transcript is singular, capped at one record, with the plural ITranscriptProducts as
		' target.
		Dim lstTranscript As New ListPropertyInfo
		With lstTranscript
			.Name = "Transcript"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript"
			.Description = "This list property displays the transcript."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscript)
#End Region

#Region " FundRaisingProduct List Property Definition "
		' FundRaisingProduct is singular, capped at one record on ProductId.
		Dim lstFundRaisingProduct As New ListPropertyInfo
		With lstFundRaisingProduct
			.Name = "FundRaisingProduct"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Product"
			.Description = "This list property displays the fund raising product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingProduct)
#End Region

#Region " ParentCampaignInfo List Property Definition "
		' ParentCampaignInfo uses the same key as CampaignInfo, matching on the same Campaign
		' property.
		Dim lstParentCampaignInfo As New ListPropertyInfo
		With lstParentCampaignInfo
			.Name = "ParentCampaignInfo"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Parent Campaign Info"
			.Description = "This list property displays the parent campaign info."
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
		objSchema.Add(lstParentCampaignInfo)
#End Region

#Region " ParentFundInfo List Property Definition "
		' ParentFundInfo uses the same key as FundInfo, matching on the same Fund property.
		Dim lstParentFundInfo As New ListPropertyInfo
		With lstParentFundInfo
			.Name = "ParentFundInfo"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Parent Fund Info"
			.Description = "This list property displays the parent fund info."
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
		objSchema.Add(lstParentFundInfo)
#End Region

#Region " OrderDetailMeetingAttendanceViewList List Property Definition "
		' OrderDetailMeetingAttendanceViewList is an open one-to-many list on ProductId.
		Dim lstOrderDetailMeetingAttendanceViewList As New ListPropertyInfo
		With lstOrderDetailMeetingAttendanceViewList
			.Name = "OrderDetailMeetingAttendanceViewList"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Detail Meeting Attendance View List"
			.Description = "This list property displays the order detail meeting attendance view list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDetailMeetingAttendanceViewList)
#End Region

#Region " AdvertisingProductDefaultInfo List Property Definition "
		' AdvertisingProductDefaultInfo keys on organization, unit and ProductTypeCode, so
		' products of the same type in the same unit share one defaults record.
		Dim lstAdvertisingProductDefaultInfo As New ListPropertyInfo
		With lstAdvertisingProductDefaultInfo
			.Name = "AdvertisingProductDefaultInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Product Default Info"
			.Description = "This list property displays the advertising product default info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaults)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' Matches on the code property ProductTypeCode, which is required, so every saved
			' product has a type value to match.
			.Relationship.Add(New RelationshipPair("ProductTypeCode", "ProductTypeCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingProductDefaultInfo)
#End Region

#Region " RelatedTextList List Property Definition "
		' Same relationship as TextList, under its own name.
		Dim lstRelatedTextList As New ListPropertyInfo
		With lstRelatedTextList
			.Name = "RelatedTextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Related Text List"
			.Description = "This list property displays the related text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelatedTextList)
#End Region

#Region " WebShortTextList List Property Definition "
		' Same relationship as TextList; only the name, caption and description set it apart.
		Dim lstWebShortTextList As New ListPropertyInfo
		With lstWebShortTextList
			.Name = "WebShortTextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Short Text List"
			.Description = "This list property displays the web short text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebShortTextList)
#End Region

#Region " WebLongTextList List Property Definition "
		' Same relationship as TextList and WebShortTextList.
		Dim lstWebLongTextList As New ListPropertyInfo
		With lstWebLongTextList
			.Name = "WebLongTextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Long Text List"
			.Description = "This list property displays the web long text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebLongTextList)
#End Region

#Region " ProductDescriptionTextList List Property Definition "
		' Same relationship as TextList, exposed under the name ProductDescriptionTextList.
		Dim lstProductDescriptionTextList As New ListPropertyInfo
		With lstProductDescriptionTextList
			.Name = "ProductDescriptionTextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Description Text List"
			.Description = "This list property displays the product description text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductDescriptionTextList)
#End Region

#Region " ProductReviewAdvertiserViewList List Property Definition "
		' ProductReviewAdvertiserViewList is an open one-to-many list on ProductId.
		Dim lstProductReviewAdvertiserViewList As New ListPropertyInfo
		With lstProductReviewAdvertiserViewList
			.Name = "ProductReviewAdvertiserViewList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductReviewAdvertiserViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Review Advertiser View List"
			.Description = "This list property displays the product review advertiser view list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductReviewAdvertiserViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductReviewAdvertiserViewList)
#End Region

#Region " DCDProductInfo List Property Definition "
		' DCDProductInfo is defined with the same type, bounds and four pairs as
		' ParentProductInfo, so with ParentProduct ABC it matches the same record.
		Dim lstDCDProductInfo As New ListPropertyInfo
		With lstDCDProductInfo
			.Name = "DCDProductInfo"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD Product Info"
			.Description = "This list property displays the dcd product info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ParentProduct", "ProductCode", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ParentProduct", "ParentProduct", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDProductInfo)
#End Region

#Region " DCDFiles List Property Definition "
		' DCDFiles is an open one-to-many list on ProductId over IDigitalContentDeliverySetupList.
		Dim lstDCDFiles As New ListPropertyInfo
		With lstDCDFiles
			.Name = "DCDFiles"
			.Type = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD Files"
			.Description = "This list property displays the dcd files."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDFiles)
#End Region

#Region " ProductLinkedAbstracts List Property Definition "
		' ProductLinkedAbstracts is an open one-to-many list on ProductId.
		Dim lstProductLinkedAbstracts As New ListPropertyInfo
		With lstProductLinkedAbstracts
			.Name = "ProductLinkedAbstracts"
			.Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Linked Abstracts"
			.Description = "This list property displays the product linked abstracts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductLinkedAbstracts)
#End Region

#Region " MobileControl List Property Definition "
		' MobileControl is singular with the plural IProductMobileControls as target, capped at
		' one record.
		Dim lstMobileControl As New ListPropertyInfo
		With lstMobileControl
			.Name = "MobileControl"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductMobileControl)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Mobile Control"
			.Description = "This list property displays the mobile control."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductMobileControls)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMobileControl)
#End Region

#Region " MobileImage List Property Definition "
		' MobileImage is singular with IProductMobileImages as target, capped at one record.
		Dim lstMobileImage As New ListPropertyInfo
		With lstMobileImage
			.Name = "MobileImage"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductMobileImage)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Mobile Image"
			.Description = "This list property displays the mobile image."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductMobileImages)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMobileImage)
#End Region

#Region " StarRatings List Property Definition "
		' StarRatings is the open list of individual ratings; the two summary lists below return
		' at most one record.
		Dim lstStarRatings As New ListPropertyInfo
		With lstStarRatings
			.Name = "StarRatings"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatings)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Star Ratings"
			.Description = "This list property displays the star ratings."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatings)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstStarRatings)
#End Region

#Region " StarRatingSummary List Property Definition "
		' Declared OneToOne on ProductId alone, unlike the other ProductId-keyed single-record
		' lists, which are declared OneToMany.
		Dim lstStarRatingSummary As New ListPropertyInfo
		With lstStarRatingSummary
			.Name = "StarRatingSummary"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Star Rating Summary"
			.Description = "This list property displays the star rating summary."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstStarRatingSummary)
#End Region

#Region " ProductMultiGroupOptions List Property Definition "
		' ProductMultiGroupOptions and MultiGroupLinkInfo both use IProductOptions joined on
		' ProductId.
		Dim lstProductMultiGroupOptions As New ListPropertyInfo
		With lstProductMultiGroupOptions
			.Name = "ProductMultiGroupOptions"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductOptions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Multi Group Options"
			.Description = "This list property displays the product multi group options."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductOptions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductMultiGroupOptions)
#End Region

#Region " MultiGroupLinkInfo List Property Definition "
		' Same type, target and ProductId relationship as ProductMultiGroupOptions, as defined
		' here.
		Dim lstMultiGroupLinkInfo As New ListPropertyInfo
		With lstMultiGroupLinkInfo
			.Name = "MultiGroupLinkInfo"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductOptions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Multi Group Link Info"
			.Description = "This list property displays the multi group link info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductOptions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMultiGroupLinkInfo)
#End Region

#Region " RelatedRoles List Property Definition "
		' RelatedRoles is an open one-to-many list on ProductId.
		Dim lstRelatedRoles As New ListPropertyInfo
		With lstRelatedRoles
			.Name = "RelatedRoles"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedRoles)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Related Roles"
			.Description = "This list property displays the related roles."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedRoles)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelatedRoles)
#End Region

#Region " StarRatingAppropriateSummary List Property Definition "
		' Same pattern as StarRatingSummary: singular view type, list target, OneToOne on
		' ProductId.
		Dim lstStarRatingAppropriateSummary As New ListPropertyInfo
		With lstStarRatingAppropriateSummary
			.Name = "StarRatingAppropriateSummary"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Star Rating Appropriate Summary"
			.Description = "This list property displays the star rating appropriate summary."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductStarRatingAppropriateViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstStarRatingAppropriateSummary)
#End Region

#Region " DCDProduct List Property Definition "
		' DCDProduct is singular, capped at one record, with IDigitalContentDeliveryProducts as
		' target.
		Dim lstDCDProduct As New ListPropertyInfo
		With lstDCDProduct
			.Name = "DCDProduct"
			.Type = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD Product"
			.Description = "This list property displays the dcd product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDProduct)
#End Region

#Region " ProductImages List Property Definition "
		' ProductImages is an open one-to-many list on ProductId.
		Dim lstProductImages As New ListPropertyInfo
		With lstProductImages
			.Name = "ProductImages"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductImages)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Images"
			.Description = "This list property displays the product images."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductImages)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductImages)
#End Region

#Region " ProductRelatedLinks List Property Definition "
		' ProductRelatedLinks is an open one-to-many list on ProductId.
		Dim lstProductRelatedLinks As New ListPropertyInfo
		With lstProductRelatedLinks
			.Name = "ProductRelatedLinks"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedLinks)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Related Links"
			.Description = "This list property displays the product related links."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductRelatedLinks)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductRelatedLinks)
#End Region

#Region " ProductQuestions List Property Definition "
		' ProductQuestions is an open one-to-many list on ProductId.
		Dim lstProductQuestions As New ListPropertyInfo
		With lstProductQuestions
			.Name = "ProductQuestions"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationProductQuestions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Questions"
			.Description = "This list property displays the product questions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationProductQuestions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductQuestions)
#End Region

#Region " WebThankYouTextList List Property Definition "
		' Same relationship as TextList, under the name WebThankYouTextList.
		Dim lstWebThankYouTextList As New ListPropertyInfo
		With lstWebThankYouTextList
			.Name = "WebThankYouTextList"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Thank You Text List"
			.Description = "This list property displays the web thank you text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebThankYouTextList)
#End Region

#Region " ProductSEO List Property Definition "
		' ProductSEO is singular with IProductSEOList as target, capped at one record.
		Dim lstProductSEO As New ListPropertyInfo
		With lstProductSEO
			.Name = "ProductSEO"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductSEO)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product SEO"
			.Description = "This list property displays the product seo."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductSEOList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductSEO)
#End Region

#Region " ProductClassText List Property Definition "
		' ProductClassText is the only list here keyed without ProductId or the organization pair,
		' so products with the same Subsystem and ProductClassCode share its record.
		Dim lstProductClassText As New ListPropertyInfo
		With lstProductClassText
			.Name = "ProductClassText"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductClassText)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Class Text"
			.Description = "This list property displays the product class text."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductClassTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' Subsystem and ProductClassCode together form the key. Example: two products in
			' different organizations, both with the same subsystem and product class, match the
			' same class text.
			.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ProductClassCode", "ProductClassCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductClassText)
#End Region

		' Adds the finished schema to the inherited Schemas collection only after every property
		' has been added; Schemas does not receive the schema until this line runs.
		Me.Schemas.Add(objSchema)
	End Sub

End Class

End Namespace
