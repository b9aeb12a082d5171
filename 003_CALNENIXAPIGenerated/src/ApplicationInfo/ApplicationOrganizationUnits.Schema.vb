' Builds, in one pass, the metadata that maps ApplicationOrganizationUnit onto the APP_ORG_UNIT
' table: plain value columns, coded columns looked up through a subsystem and type pair, audit and
' concurrency columns, and list properties that reach related collections. Each region creates one
' property-info object, fills it inside a With block and adds it to the local schema, and no
' region reads another. The list regions join by property-name strings such as "OrganizationId"
' and "OrganizationUnitId", so those strings must stay equal to the Name values set in the value
' regions. The finished schema enters Me.Schemas only in the last statement, so any new property
' has to be added before that call.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

Partial Public Class ApplicationOrganizationUnits

	''' <summary>
	''' Builds the schema of the APP_ORG_UNIT table: the mapped properties of ApplicationOrganizationUnit, keyed by OrganizationId and OrganizationUnitId, and
	''' the child and lookup lists related to it through those keys.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' A new Schema is created on each run and filled only from the regions below; nothing is
		' read from an earlier schema or merged into it, so a property left out here is simply
		' absent from the result.
		Dim objSchema As ISchema = New Schema
		' The schema takes its name from the full type name of the list interface held in
		' _ListInterface, not from the table. A lookup by name therefore needs that interface's
		' FullName rather than the string APP_ORG_UNIT.
		objSchema.Name = Me._ListInterface.FullName
		' ItemCaption is the label for one row as a whole. It is kept apart from the Caption of
		' each property, which labels a single column or list.
		objSchema.ItemCaption = "Organization Unit"
		' Every ColumnName set in the value regions below names a column of this one table. The
		' list regions set no ColumnName, because their rows come from other collections through
		' relationship pairs.
		objSchema.TableName = "APP_ORG_UNIT"
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " OrganizationId Property Definition "
		' OrganizationId is the first part of the row key. KeyPosition 1 here and KeyPosition 2 on
		' OrganizationUnitId fix the order of the composite key, so unit "WEST" of organization
		' "ABC" is identified as (ABC, WEST).
		Dim objOrganizationId As New StringValuePropertyInfo
		With objOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			' Required, as the other key part is. Apart from the two key columns, AddedBy is the
			' only property in this schema with IsRequired set, so most columns may be left unset
			' on a new row.
			.IsRequired = True
			.KeyPosition = 1
			' Eight characters at most, with upper-case capitalization, so an entry of "abc" is
			' held as "ABC". Ids compared against stored values therefore need the same case.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			' TypeRef "ORG" is the same reference that OrganizationUnitId carries below, and both
			' regions repeat the same 8-character, upper-case settings. A change to the length of
			' one key part should be matched in the other.
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationId)
#End Region

#Region " OrganizationUnitId Property Definition "
		' Second key part. Together with OrganizationId it is the pair that most list regions
		' further down join on. Renaming this property therefore also means changing the string
		' "OrganizationUnitId" in those RelationshipPair calls.
		Dim objOrganizationUnitId As New StringValuePropertyInfo
		With objOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 2 places this column after OrganizationId in the key. Swapping the two
			' numbers changes the order in which the key is formed, not which columns form it.
			.KeyPosition = 2
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationUnitId)
#End Region

#Region " OrganizationUnitName Property Definition "
		' The unit's display name has no MaxLength, no IsRequired and no Capitalization rule,
		' unlike the two id columns. Its case and length are therefore not constrained by this
		' schema.
		Dim objOrganizationUnitName As New StringValuePropertyInfo
		With objOrganizationUnitName
			.Name = "OrganizationUnitName"
			.ColumnName = "ORG_UNIT_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Unit Name"
			.Description = "This value property displays the organization unit name."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOrganizationUnitName)
#End Region

#Region " ActiveFlag Property Definition "
		' ActiveFlag is a Boolean column with DefaultValue False, so a unit created without
		' setting it starts out inactive. It is one of four flags in this schema that also carry
		' TypeRef "YES_NO"; the others are SegmentControlFlag, WebSegmentControlFlag and
		' UseFreeShippingFlag.
		Dim objActiveFlag As New BooleanValuePropertyInfo
		With objActiveFlag
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Active"
			.Description = "This value property allows for the setting of the Active flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objActiveFlag)
#End Region

#Region " PayableAccount Property Definition "
		' PayableAccount opens a run of account columns: payable, unapplied receipt, receipt
		' transfer, currency correlation and unearned income. All of them are plain strings with
		' no length, case or required rule, so the schema imposes no account format on them.
		Dim objPayableAccount As New StringValuePropertyInfo
		With objPayableAccount
			.Name = "PayableAccount"
			.ColumnName = "PAYABLE_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Payable Account"
			.Description = "Payable Account"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPayableAccount)
#End Region

#Region " UnappliedReceiptAccount Property Definition "
		' Column and property names agree word for word here. That makes it easy to copy, but
		' unlike the key columns nothing limits its length, so an account number of any size
		' passes the schema settings.
		Dim objUnappliedReceiptAccount As New StringValuePropertyInfo
		With objUnappliedReceiptAccount
			.Name = "UnappliedReceiptAccount"
			.ColumnName = "UNAPPLIED_RECEIPT_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Unapplied Receipt Account"
			.Description = "Unapplied Receipt Account"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objUnappliedReceiptAccount)
#End Region

#Region " ReceiptTransferAccount Property Definition "
		' Property name and column name are spelled differently here. The column is
		' RCPT_TRANSFER_ACCOUNT, so searching the database for RECEIPT_TRANSFER will not find it;
		' the ColumnName string is what ties the two together.
		Dim objReceiptTransferAccount As New StringValuePropertyInfo
		With objReceiptTransferAccount
			.Name = "ReceiptTransferAccount"
			.ColumnName = "RCPT_TRANSFER_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Receipt Transfer Account"
			.Description = "Receipt Transfer Account"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objReceiptTransferAccount)
#End Region

#Region " CurrencyCorrelationAccount Property Definition "
		' The only account region whose Description is a full sentence. The mapping settings are
		' the same as in the other account strings: unbounded, any case, optional.
		Dim objCurrencyCorrelationAccount As New StringValuePropertyInfo
		With objCurrencyCorrelationAccount
			.Name = "CurrencyCorrelationAccount"
			.ColumnName = "CURRENCY_CORRELATION_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Currency Correlation Account"
			.Description = "This value property displays the currency correlation account."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCurrencyCorrelationAccount)
#End Region

#Region " UnearnedIncomeAccount Property Definition "
		' The last of the plain account strings. It is placed before the ship-via codes, but the
		' position of a region only affects the order of properties in the schema, not the column
		' it maps.
		Dim objUnearnedIncomeAccount As New StringValuePropertyInfo
		With objUnearnedIncomeAccount
			.Name = "UnearnedIncomeAccount"
			.ColumnName = "UNEARNED_INCOME_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Unearned Income Account"
			.Description = "Unearned Income Account"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objUnearnedIncomeAccount)
#End Region

#Region " InternalDomesticShipVia Property Definition "
		' The first coded column. It is typed as AppCode rather than String, its PropertyType is
		' AppCodeType, and its list of valid codes is chosen by the two CodeParameter entries:
		' Subsystem "APP" and Type "INTERNAL_DOMESTIC_SHIP_VIA".
		Dim objInternalDomesticShipVia As New CodePropertyInfo
		With objInternalDomesticShipVia
			.Name = "InternalDomesticShipVia"
			.ColumnName = "INTERNAL_DOMESTIC_SHIP_VIA"
			' In the coded regions IsValueType is set before PropertyType and Type, the reverse of
			' the value regions. Inside a With block the order in which properties are assigned
			' does not change the result.
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Internal Domestic Ship Via"
			.Description = "This code property displays the Internal Domestic Ship Via code."
			.AccessModifier = AccessModifiers.ReadWrite
			' Subsystem and Type together select the code list for this column. The four ship-via
			' columns differ only in Name, ColumnName and the Type value, so a copied region must
			' change all three together or it will read the wrong code list.
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "INTERNAL_DOMESTIC_SHIP_VIA", False))
		End With
		objSchema.Add(objInternalDomesticShipVia)
#End Region

#Region " InternalForeignShipVia Property Definition "
		' The foreign counterpart of the internal domestic code. Its Type value,
		' INTERNAL_FOREIGN_SHIP_VIA, equals the column name, as it does for all four ship-via
		' columns.
		Dim objInternalForeignShipVia As New CodePropertyInfo
		With objInternalForeignShipVia
			.Name = "InternalForeignShipVia"
			.ColumnName = "INTERNAL_FOREIGN_SHIP_VIA"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Internal Foreign Ship Via"
			.Description = "This code property displays the Internal Foreign Ship Via code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "INTERNAL_FOREIGN_SHIP_VIA", False))
		End With
		objSchema.Add(objInternalForeignShipVia)
#End Region

#Region " WebDomesticShipVia Property Definition "
		' Web counterparts of the internal ship-via pair follow. They keep Subsystem "APP" and use
		' Type values WEB_DOMESTIC_SHIP_VIA and WEB_FOREIGN_SHIP_VIA, which equal their column
		' names.
		Dim objWebDomesticShipVia As New CodePropertyInfo
		With objWebDomesticShipVia
			.Name = "WebDomesticShipVia"
			.ColumnName = "WEB_DOMESTIC_SHIP_VIA"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Web Domestic Ship Via"
			.Description = "This code property displays the Web Domestic Ship Via code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "WEB_DOMESTIC_SHIP_VIA", False))
		End With
		objSchema.Add(objWebDomesticShipVia)
#End Region

#Region " WebForeignShipVia Property Definition "
		Dim objWebForeignShipVia As New CodePropertyInfo
		With objWebForeignShipVia
			.Name = "WebForeignShipVia"
			.ColumnName = "WEB_FOREIGN_SHIP_VIA"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Web Foreign Ship Via"
			.Description = "This code property displays the Web Foreign Ship Via code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "WEB_FOREIGN_SHIP_VIA", False))
		End With
		objSchema.Add(objWebForeignShipVia)
#End Region

#Region " ShippingCalculationCode Property Definition "
		' Unlike the ship-via columns, this code is looked up under Subsystem "ORD". Its Type,
		' SHIPPING_CALCULATION, drops the "_CODE" ending that the column name
		' SHIPPING_CALCULATION_CODE carries.
		Dim objShippingCalculationCode As New CodePropertyInfo
		With objShippingCalculationCode
			.Name = "ShippingCalculationCode"
			.ColumnName = "SHIPPING_CALCULATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Shipping Calculation Method"
			.Description = "This code property displays the Shipping Calculation Method code."
			.AccessModifier = AccessModifiers.ReadWrite
			' One of only two coded columns here whose Subsystem is "ORD"; the other is
			' TaxLevelCode. Every other CodeParameter for Subsystem in this schema passes "APP".
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "SHIPPING_CALCULATION", False))
		End With
		objSchema.Add(objShippingCalculationCode)
#End Region

#Region " GSTNumber Property Definition "
		' GSTNumber is a free string with no MaxLength or Capitalization, so lower-case or spaced
		' entries are not normalised here the way the key ids are.
		Dim objGSTNumber As New StringValuePropertyInfo
		With objGSTNumber
			.Name = "GSTNumber"
			.ColumnName = "GST_NUMBER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "GST Number"
			.Description = "This value property displays the gst number."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objGSTNumber)
#End Region

#Region " ClosestWarehouseFlag Property Definition "
		' A plain Boolean with DefaultValue False and no TypeRef, unlike ActiveFlag. Most flags
		' below follow this same shorter pattern.
		Dim objClosestWarehouseFlag As New BooleanValuePropertyInfo
		With objClosestWarehouseFlag
			.Name = "ClosestWarehouseFlag"
			.ColumnName = "CLOSEST_WAREHOUSE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Closest Warehouse Flag"
			.Description = "This value property displays the closest warehouse flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objClosestWarehouseFlag)
#End Region

#Region " UseActivityFlag Property Definition "
		' UseActivityFlag defaults to False, so features gated on it stay off for a unit until the
		' flag is set explicitly.
		Dim objUseActivityFlag As New BooleanValuePropertyInfo
		With objUseActivityFlag
			.Name = "UseActivityFlag"
			.ColumnName = "USE_ACTIVITY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Use Activity Flag"
			.Description = "This value property displays the use activity flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objUseActivityFlag)
#End Region

#Region " UseNotificationFlag Property Definition "
		' Same shape as UseActivityFlag: a Boolean column with DefaultValue False. A new unit
		' starts with notifications off at the schema level.
		Dim objUseNotificationFlag As New BooleanValuePropertyInfo
		With objUseNotificationFlag
			.Name = "UseNotificationFlag"
			.ColumnName = "USE_NOTIFICATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Use Notification Flag"
			.Description = "This value property displays the use notification flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objUseNotificationFlag)
#End Region

#Region " ImageId Property Definition "
		' ImageId is a Long limited to 0 through 999999999999, which is twelve nines. That maximum
		' is far above what an Integer can hold (about 2.1 billion), hence LongValuePropertyInfo.
		' It is also the join key for the ApplicationImages and ApplicationImage lists near the
		' end.
		Dim objImageId As New LongValuePropertyInfo
		With objImageId
			.Name = "ImageId"
			.ColumnName = "IMAGE_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Image ID"
			.Description = "This value property displays the image ID."
			.IsValueType = True
			' Zero lies inside the allowed range. Unlike ConcurrencyId, no DefaultValue is set
			' here.
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			' TypeRef NUMERIC_ID marks this column as a numeric id; in this schema no other
			' property carries that reference.
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objImageId)
#End Region

#Region " AddedBy Property Definition "
		' AddedBy is the audit column mapped to ADDOPER. It is required, holds up to 20
		' characters, is upper-cased and carries TypeRef USER_ID, so a 21-character user id
		' exceeds MaxLength.
		Dim objAddedBy As New StringValuePropertyInfo
		With objAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			' IsRequired here holds AddedBy to the same rule as the two key columns. It is the
			' only non-key property in this schema marked required.
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objAddedBy)
#End Region

#Region " AddedOn Property Definition "
		' AddedOn maps to ADDDATE as a DateValuePropertyInfo typed DateTime. Its TypeRef
		' "datetime" is written in lower case, while the other TypeRef strings in this schema are
		' upper case, so the string must be matched as written.
		Dim objAddedOn As New DateValuePropertyInfo
		With objAddedOn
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
		objSchema.Add(objAddedOn)
#End Region

#Region " ChangedBy Property Definition "
		' ChangedBy mirrors AddedBy on MODOPER with the same 20-character, upper-case USER_ID
		' settings, but without IsRequired. A row that has never been changed can therefore leave
		' it empty.
		Dim objChangedBy As New StringValuePropertyInfo
		With objChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Modified by"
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
		' ChangedOn is the date partner of ChangedBy on MODDATE. It has the same DateTime type and
		' "datetime" TypeRef as AddedOn and, like ChangedBy, is not required.
		Dim objChangedOn As New DateValuePropertyInfo
		With objChangedOn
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
		objSchema.Add(objChangedOn)
#End Region

#Region " ConcurrencyId Property Definition "
		' ConcurrencyId is a Long on CONCURRENCY_ID that starts at DefaultValue 0 and is bounded
		' to 0 through 999999999999. Its TypeRef is the same as its column name.
		Dim objConcurrencyId As New LongValuePropertyInfo
		With objConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			' DefaultValue 0 is the lower bound of the range set just below, so a fresh row starts
			' at the minimum.
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objConcurrencyId)
#End Region

#Region " SoftCreditToSolicitorFlag Property Definition "
		' SoftCreditToSolicitorFlag begins a scattered group of Boolean settings that default to
		' False. The household variant, SoftCreditToHouseholdFlag, appears later with the same
		' settings.
		Dim objSoftCreditToSolicitorFlag As New BooleanValuePropertyInfo
		With objSoftCreditToSolicitorFlag
			.Name = "SoftCreditToSolicitorFlag"
			.ColumnName = "SOFT_CREDIT_TO_SOLICITOR_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Soft Credit To Solicitor Flag"
			.Description = "This value property displays the soft credit to solicitor flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSoftCreditToSolicitorFlag)
#End Region

#Region " RecalculateCostFlag Property Definition "
		' RecalculateCostFlag is a plain Boolean with DefaultValue False and no TypeRef, so cost
		' recalculation is off for a new unit.
		Dim objRecalculateCostFlag As New BooleanValuePropertyInfo
		With objRecalculateCostFlag
			.Name = "RecalculateCostFlag"
			.ColumnName = "RECALCULATE_COST_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Recalculate Cost Flag"
			.Description = "This value property displays the recalculate cost flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objRecalculateCostFlag)
#End Region

#Region " DirectInventoryUpdateFlag Property Definition "
		' DirectInventoryUpdateFlag has the same shape: a Boolean column with DefaultValue False.
		Dim objDirectInventoryUpdateFlag As New BooleanValuePropertyInfo
		With objDirectInventoryUpdateFlag
			.Name = "DirectInventoryUpdateFlag"
			.ColumnName = "DIRECT_INVENTORY_UPDATE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Direct Inventory Update Flag"
			.Description = "This value property displays the direct inventory update flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDirectInventoryUpdateFlag)
#End Region

#Region " MasterCustomerId Property Definition "
		' MasterCustomerId takes its MaxLength from
		' App.ApplicationRuntimeParameters.CustomerIDLength, read when this method runs, instead
		' of a fixed number like the 8 and 20 used elsewhere. It is set to pad on the left with
		' "0", so with a length of 8 an id of "123" would become "00000123".
		Dim objMasterCustomerId As New StringValuePropertyInfo
		With objMasterCustomerId
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			' Because the length is read at run time, a change to the runtime customer-id length
			' changes this schema the next time it is built, with no edit to this code.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objMasterCustomerId)
#End Region

#Region " SubCustomerId Property Definition "
		' SubCustomerId is an Integer restricted to -999 through 999, so it fits three digits with
		' an optional sign; 1000 lies outside MaxValue. It pairs with MasterCustomerId in the
		' CustomerNameInfo relationship near the end.
		Dim objSubCustomerId As New IntegerValuePropertyInfo
		With objSubCustomerId
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			' TypeRef SUB_SEQUENCE is set only on this property here. It is separate from the
			' CUSTOMER_ID reference on MasterCustomerId, even though the two are used together as
			' one join key.
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objSubCustomerId)
#End Region

#Region " DefaultFinancialAnalysis Property Definition "
		' DefaultFinancialAnalysis is an Integer with no MinValue, MaxValue or DefaultValue, so
		' this schema gives it no range.
		Dim objDefaultFinancialAnalysis As New IntegerValuePropertyInfo
		With objDefaultFinancialAnalysis
			.Name = "DefaultFinancialAnalysis"
			.ColumnName = "DEFAULT_FINANCIAL_ANALYSIS"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Financial Analysis"
			.Description = "This value property displays the default financial analysis."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultFinancialAnalysis)
#End Region

#Region " IncludeFooterFlag Property Definition "
		' IncludeFooterFlag defaults to False.
		Dim objIncludeFooterFlag As New BooleanValuePropertyInfo
		With objIncludeFooterFlag
			.Name = "IncludeFooterFlag"
			.ColumnName = "INCLUDE_FOOTER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include Footer Flag"
			.Description = "This value property displays the include footer flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludeFooterFlag)
#End Region

#Region " EmailFooter Property Definition "
		' EmailFooter is an unbounded string next to IncludeFooterFlag. Nothing in this schema
		' links the two, so a footer can be stored while the flag is False.
		Dim objEmailFooter As New StringValuePropertyInfo
		With objEmailFooter
			.Name = "EmailFooter"
			.ColumnName = "EMAIL_FOOTER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Email Footer"
			.Description = "This value property displays the email footer."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objEmailFooter)
#End Region

#Region " TaxShippingFlag Property Definition "
		' TaxShippingFlag is a Boolean with DefaultValue False. No tax code region refers to it
		' here; any link to TaxControl would sit in other code.
		Dim objTaxShippingFlag As New BooleanValuePropertyInfo
		With objTaxShippingFlag
			.Name = "TaxShippingFlag"
			.ColumnName = "TAX_SHIPPING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Tax Shipping Flag"
			.Description = "This value property displays the tax shipping flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTaxShippingFlag)
#End Region

#Region " DefaultIndivCreditLimit Property Definition "
		' DefaultIndivCreditLimit is a Decimal with no MinValue or MaxValue. The schema itself
		' does not exclude a negative or zero limit.
		Dim objDefaultIndivCreditLimit As New DecimalValuePropertyInfo
		With objDefaultIndivCreditLimit
			.Name = "DefaultIndivCreditLimit"
			.ColumnName = "DEFAULT_INDIV_CREDIT_LIMIT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Indiv Credit Limit"
			.Description = "This value property displays the default indiv credit limit."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultIndivCreditLimit)
#End Region

#Region " DefaultCompCreditLimit Property Definition "
		' DefaultCompCreditLimit is the company counterpart of the individual limit, with
		' identical Decimal settings. Both regions would need the same change if a range were
		' introduced.
		Dim objDefaultCompCreditLimit As New DecimalValuePropertyInfo
		With objDefaultCompCreditLimit
			.Name = "DefaultCompCreditLimit"
			.ColumnName = "DEFAULT_COMP_CREDIT_LIMIT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Comp Credit Limit"
			.Description = "This value property displays the default comp credit limit."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultCompCreditLimit)
#End Region

#Region " CommitInventoryFlag Property Definition "
		' CommitInventoryFlag defaults to False.
		Dim objCommitInventoryFlag As New BooleanValuePropertyInfo
		With objCommitInventoryFlag
			.Name = "CommitInventoryFlag"
			.ColumnName = "COMMIT_INVENTORY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Commit Inventory Flag"
			.Description = "This value property displays the commit inventory flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCommitInventoryFlag)
#End Region

#Region " CommitMeetingInventoryFlag Property Definition "
		' CommitMeetingInventoryFlag is a separate flag with the same False default, so the
		' general flag and this one can be set independently.
		Dim objCommitMeetingInventoryFlag As New BooleanValuePropertyInfo
		With objCommitMeetingInventoryFlag
			.Name = "CommitMeetingInventoryFlag"
			.ColumnName = "COMMIT_MEETING_INVENTORY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Commit Meeting Inventory Flag"
			.Description = "This value property displays the commit meeting inventory flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCommitMeetingInventoryFlag)
#End Region

#Region " DefaultAdvertisingAgencyDiscPercent Property Definition "
		' DefaultAdvertisingAgencyDiscPercent is a Decimal percentage with no MinValue or
		' MaxValue. The schema places no bound such as 0 to 100 on it, so a value like 150 is not
		' ruled out by these settings.
		Dim objDefaultAdvertisingAgencyDiscPercent As New DecimalValuePropertyInfo
		With objDefaultAdvertisingAgencyDiscPercent
			.Name = "DefaultAdvertisingAgencyDiscPercent"
			.ColumnName = "DEFAULT_ADVERTISING_AGENCY_DISC_PERCENT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Advertising Agency Disc Percent"
			.Description = "This value property displays the default advertising agency disc percent."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultAdvertisingAgencyDiscPercent)
#End Region

#Region " SegmentControlFlag Property Definition "
		' SegmentControlFlag is one of the four YES_NO flags. Its DefaultValue False means segment
		' control is off for a new unit.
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

#Region " WebSegmentControlFlag Property Definition "
		' The Caption "Online Group Manager" and the Description differ from the property name.
		' Text shown to users will not contain "WebSegmentControl", so a search by the visible
		' label needs the caption.
		Dim objWebSegmentControlFlag As New BooleanValuePropertyInfo
		With objWebSegmentControlFlag
			.Name = "WebSegmentControlFlag"
			.ColumnName = "WEB_SEGMENT_CONTROL_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Online Group Manager"
			.Description = "Identifies the user as having affiliate manager privileges online"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objWebSegmentControlFlag)
#End Region

#Region " SoftCreditToHouseholdFlag Property Definition "
		' SoftCreditToHouseholdFlag matches SoftCreditToSolicitorFlag above: a Boolean column with
		' DefaultValue False and no TypeRef.
		Dim objSoftCreditToHouseholdFlag As New BooleanValuePropertyInfo
		With objSoftCreditToHouseholdFlag
			.Name = "SoftCreditToHouseholdFlag"
			.ColumnName = "SOFT_CREDIT_TO_HOUSEHOLD_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Soft Credit To Household Flag"
			.Description = "This value property displays the soft credit to household flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSoftCreditToHouseholdFlag)
#End Region

#Region " TaxControl Property Definition "
		' TaxControl is a coded column under Subsystem "APP". Its Type equals the column name
		' TAX_CONTROL, because that column has no "_CODE" ending to drop.
		Dim objTaxControl As New CodePropertyInfo
		With objTaxControl
			.Name = "TaxControl"
			.ColumnName = "TAX_CONTROL"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Tax Control"
			.Description = "This code property displays the Tax Control code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "TAX_CONTROL", False))
		End With
		objSchema.Add(objTaxControl)
#End Region

#Region " TaxLevelCode Property Definition "
		' TaxLevelCode is the second coded column looked up under Subsystem "ORD". Its Type
		' TAX_LEVEL is the column name without "_CODE".
		Dim objTaxLevelCode As New CodePropertyInfo
		With objTaxLevelCode
			.Name = "TaxLevelCode"
			.ColumnName = "TAX_LEVEL_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Tax Level"
			.Description = "This code property displays the Tax Level Code - Not currently used."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "TAX_LEVEL", False))
		End With
		objSchema.Add(objTaxLevelCode)
#End Region

#Region " DefaultBillMeStatusCode Property Definition "
		' A run of default status codes starts here. For each of them the Type parameter is the
		' column name without its trailing "_CODE"; for example DEFAULT_BILL_ME_STATUS_CODE is
		' looked up as DEFAULT_BILL_ME_STATUS.
		Dim objDefaultBillMeStatusCode As New CodePropertyInfo
		With objDefaultBillMeStatusCode
			.Name = "DefaultBillMeStatusCode"
			.ColumnName = "DEFAULT_BILL_ME_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Bill Me Status Code"
			.Description = "This code property displays the Default Bill Me Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_BILL_ME_STATUS", False))
		End With
		objSchema.Add(objDefaultBillMeStatusCode)
#End Region

#Region " BillMePurchaseOrderRequiredFlag Property Definition "
		' BillMePurchaseOrderRequiredFlag defaults to False, so a bill-me purchase order is not
		' required unless the unit turns the flag on.
		Dim objBillMePurchaseOrderRequiredFlag As New BooleanValuePropertyInfo
		With objBillMePurchaseOrderRequiredFlag
			.Name = "BillMePurchaseOrderRequiredFlag"
			.ColumnName = "BILL_ME_PURCHASE_ORDER_REQUIRED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Me Purchase Order Required Flag"
			.Description = "This value property displays the bill me purchase order required flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBillMePurchaseOrderRequiredFlag)
#End Region

#Region " DefaultSubStatusCode Property Definition "
		' DefaultSubStatusCode follows the status pattern: column DEFAULT_SUB_STATUS_CODE, Type
		' DEFAULT_SUB_STATUS, Subsystem APP.
		Dim objDefaultSubStatusCode As New CodePropertyInfo
		With objDefaultSubStatusCode
			.Name = "DefaultSubStatusCode"
			.ColumnName = "DEFAULT_SUB_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Sub Status Code"
			.Description = "This code property displays the Default Sub Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_SUB_STATUS", False))
		End With
		objSchema.Add(objDefaultSubStatusCode)
#End Region

#Region " DefaultMscStatusCode Property Definition "
		' DefaultMscStatusCode uses Type DEFAULT_MSC_STATUS. Only the middle word changes between
		' these status regions, so a copied region must update Name, ColumnName, Caption and the
		' Type string together.
		Dim objDefaultMscStatusCode As New CodePropertyInfo
		With objDefaultMscStatusCode
			.Name = "DefaultMscStatusCode"
			.ColumnName = "DEFAULT_MSC_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Msc Status Code"
			.Description = "This code property displays the Default Msc Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_MSC_STATUS", False))
		End With
		objSchema.Add(objDefaultMscStatusCode)
#End Region

#Region " DefaultMembershipStatusCode Property Definition "
		' DefaultMembershipStatusCode uses Type DEFAULT_MEMBERSHIP_STATUS under Subsystem APP.
		Dim objDefaultMembershipStatusCode As New CodePropertyInfo
		With objDefaultMembershipStatusCode
			.Name = "DefaultMembershipStatusCode"
			.ColumnName = "DEFAULT_MEMBERSHIP_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Membership Status Code"
			.Description = "This code property displays the Default Membership Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_MEMBERSHIP_STATUS", False))
		End With
		objSchema.Add(objDefaultMembershipStatusCode)
#End Region

#Region " DefaultMeetingStatusCode Property Definition "
		' DefaultMeetingStatusCode is the meeting default, looked up with Type
		' DEFAULT_MEETING_STATUS.
		Dim objDefaultMeetingStatusCode As New CodePropertyInfo
		With objDefaultMeetingStatusCode
			.Name = "DefaultMeetingStatusCode"
			.ColumnName = "DEFAULT_MEETING_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Meeting Status Code"
			.Description = "This code property displays the Default Meeting Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_MEETING_STATUS", False))
		End With
		objSchema.Add(objDefaultMeetingStatusCode)
#End Region

#Region " DefaultInventoryStatusCode Property Definition "
		' DefaultInventoryStatusCode is looked up with Type DEFAULT_INVENTORY_STATUS.
		Dim objDefaultInventoryStatusCode As New CodePropertyInfo
		With objDefaultInventoryStatusCode
			.Name = "DefaultInventoryStatusCode"
			.ColumnName = "DEFAULT_INVENTORY_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Inventory Status Code"
			.Description = "This code property displays the Default Inventory Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_INVENTORY_STATUS", False))
		End With
		objSchema.Add(objDefaultInventoryStatusCode)
#End Region

#Region " DefaultFundRaisingStatusCode Property Definition "
		' DefaultFundRaisingStatusCode keeps the underscore between FUND and RAISING in both the
		' column name and the Type value.
		Dim objDefaultFundRaisingStatusCode As New CodePropertyInfo
		With objDefaultFundRaisingStatusCode
			.Name = "DefaultFundRaisingStatusCode"
			.ColumnName = "DEFAULT_FUND_RAISING_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Fund Raising Status Code"
			.Description = "This code property displays the Default Fund Raising Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_FUND_RAISING_STATUS", False))
		End With
		objSchema.Add(objDefaultFundRaisingStatusCode)
#End Region

#Region " DefaultFacilityStatusCode Property Definition "
		' DefaultFacilityStatusCode is looked up with Type DEFAULT_FACILITY_STATUS.
		Dim objDefaultFacilityStatusCode As New CodePropertyInfo
		With objDefaultFacilityStatusCode
			.Name = "DefaultFacilityStatusCode"
			.ColumnName = "DEFAULT_FACILITY_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Facility Status Code"
			.Description = "This code property displays the Default Facility Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_FACILITY_STATUS", False))
		End With
		objSchema.Add(objDefaultFacilityStatusCode)
#End Region

#Region " DefaultExhibitionStatusCode Property Definition "
		' DefaultExhibitionStatusCode is looked up with Type DEFAULT_EXHIBITION_STATUS.
		Dim objDefaultExhibitionStatusCode As New CodePropertyInfo
		With objDefaultExhibitionStatusCode
			.Name = "DefaultExhibitionStatusCode"
			.ColumnName = "DEFAULT_EXHIBITION_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Exhibition Status Code"
			.Description = "This code property displays the Default Exhibition Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_EXHIBITION_STATUS", False))
		End With
		objSchema.Add(objDefaultExhibitionStatusCode)
#End Region

#Region " DefaultCertificationStatusCode Property Definition "
		' DefaultCertificationStatusCode is looked up with Type DEFAULT_CERTIFICATION_STATUS.
		Dim objDefaultCertificationStatusCode As New CodePropertyInfo
		With objDefaultCertificationStatusCode
			.Name = "DefaultCertificationStatusCode"
			.ColumnName = "DEFAULT_CERTIFICATION_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Certification Status Code"
			.Description = "This code property displays the Default Certification Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_CERTIFICATION_STATUS", False))
		End With
		objSchema.Add(objDefaultCertificationStatusCode)
#End Region

#Region " DefaultAdvertisingStatusCode Property Definition "
		' DefaultAdvertisingStatusCode is the last of this consecutive run of status defaults.
		' DefaultECDStatusCode and DefaultPackageStatusCode follow the same pattern further down.
		Dim objDefaultAdvertisingStatusCode As New CodePropertyInfo
		With objDefaultAdvertisingStatusCode
			.Name = "DefaultAdvertisingStatusCode"
			.ColumnName = "DEFAULT_ADVERTISING_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Advertising Status Code"
			.Description = "This code property displays the Default Advertising Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_ADVERTISING_STATUS", False))
		End With
		objSchema.Add(objDefaultAdvertisingStatusCode)
#End Region

#Region " GrantHardCreditCode Property Definition "
		' GrantHardCreditCode and GrantSoftCreditCode form a pair. Their Type values,
		' GRANT_HARD_CREDIT and GRANT_SOFT_CREDIT, are again the column names without "_CODE".
		Dim objGrantHardCreditCode As New CodePropertyInfo
		With objGrantHardCreditCode
			.Name = "GrantHardCreditCode"
			.ColumnName = "GRANT_HARD_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Grant Hard Credit Code"
			.Description = "This code property displays the Grant Hard Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "GRANT_HARD_CREDIT", False))
		End With
		objSchema.Add(objGrantHardCreditCode)
#End Region

#Region " GrantSoftCreditCode Property Definition "
		' The soft-credit partner of GrantHardCreditCode, with identical settings apart from the
		' names and the Type value.
		Dim objGrantSoftCreditCode As New CodePropertyInfo
		With objGrantSoftCreditCode
			.Name = "GrantSoftCreditCode"
			.ColumnName = "GRANT_SOFT_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Grant Soft Credit Code"
			.Description = "This code property displays the Grant Soft Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "GRANT_SOFT_CREDIT", False))
		End With
		objSchema.Add(objGrantSoftCreditCode)
#End Region

#Region " NonPledgeCreditCode Property Definition "
		' NonPledgeCreditCode and PledgeCreditCode form another hard-coded pair of Type values,
		' NON_PLEDGE_CREDIT and PLEDGE_CREDIT, both under Subsystem APP.
		Dim objNonPledgeCreditCode As New CodePropertyInfo
		With objNonPledgeCreditCode
			.Name = "NonPledgeCreditCode"
			.ColumnName = "NON_PLEDGE_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Non Pledge Credit Code"
			.Description = "This code property displays the Non Pledge Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "NON_PLEDGE_CREDIT", False))
		End With
		objSchema.Add(objNonPledgeCreditCode)
#End Region

#Region " PledgeCreditCode Property Definition "
		' PledgeCreditCode is the partner of NonPledgeCreditCode; its Type PLEDGE_CREDIT is a
		' suffix of the other's Type, so the two strings cannot be told apart by an "ends with"
		' test.
		Dim objPledgeCreditCode As New CodePropertyInfo
		With objPledgeCreditCode
			.Name = "PledgeCreditCode"
			.ColumnName = "PLEDGE_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Pledge Credit Code"
			.Description = "This code property displays the Pledge Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "PLEDGE_CREDIT", False))
		End With
		objSchema.Add(objPledgeCreditCode)
#End Region

#Region " DefaultECDStatusCode Property Definition "
		' DefaultECDStatusCode follows the status pattern with Type DEFAULT_ECD_STATUS.
		Dim objDefaultECDStatusCode As New CodePropertyInfo
		With objDefaultECDStatusCode
			.Name = "DefaultECDStatusCode"
			.ColumnName = "DEFAULT_ECD_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default ECD Status Code"
			.Description = "This code property displays the Default ECD Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_ECD_STATUS", False))
		End With
		objSchema.Add(objDefaultECDStatusCode)
#End Region

#Region " MemberDonationHardCreditCode Property Definition "
		' The member donation credit codes form a hard and soft pair, like the grant codes above.
		' Their Type values are MEMBER_DONATION_HARD_CREDIT and MEMBER_DONATION_SOFT_CREDIT.
		Dim objMemberDonationHardCreditCode As New CodePropertyInfo
		With objMemberDonationHardCreditCode
			.Name = "MemberDonationHardCreditCode"
			.ColumnName = "MEMBER_DONATION_HARD_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Member Donation Hard Credit Code"
			.Description = "This code property displays the Member Donation Hard Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "MEMBER_DONATION_HARD_CREDIT", False))
		End With
		objSchema.Add(objMemberDonationHardCreditCode)
#End Region

#Region " MemberDonationSoftCreditCode Property Definition "
		' The soft-credit member donation code, identical to the hard one apart from names and the
		' Type value.
		Dim objMemberDonationSoftCreditCode As New CodePropertyInfo
		With objMemberDonationSoftCreditCode
			.Name = "MemberDonationSoftCreditCode"
			.ColumnName = "MEMBER_DONATION_SOFT_CREDIT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Member Donation Soft Credit Code"
			.Description = "This code property displays the Member Donation Soft Credit Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "MEMBER_DONATION_SOFT_CREDIT", False))
		End With
		objSchema.Add(objMemberDonationSoftCreditCode)
#End Region

#Region " AutoCreateMatchingGiftPledgeFlag Property Definition "
		' AutoCreateMatchingGiftPledgeFlag defaults to False. MatchingGiftCreationCode follows it,
		' but the schema states no dependency between the flag and the code.
		Dim objAutoCreateMatchingGiftPledgeFlag As New BooleanValuePropertyInfo
		With objAutoCreateMatchingGiftPledgeFlag
			.Name = "AutoCreateMatchingGiftPledgeFlag"
			.ColumnName = "AUTO_CREATE_MATCHING_GIFT_PLEDGE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Auto Create Matching Gift Pledge Flag"
			.Description = "This value property displays the auto create matching gift pledge flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAutoCreateMatchingGiftPledgeFlag)
#End Region

#Region " MatchingGiftCreationCode Property Definition "
		' MatchingGiftCreationCode is looked up with Type MATCHING_GIFT_CREATION under Subsystem
		' APP.
		Dim objMatchingGiftCreationCode As New CodePropertyInfo
		With objMatchingGiftCreationCode
			.Name = "MatchingGiftCreationCode"
			.ColumnName = "MATCHING_GIFT_CREATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Matching Gift Creation Code"
			.Description = "This code property displays the Matching Gift Creation Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "MATCHING_GIFT_CREATION", False))
		End With
		objSchema.Add(objMatchingGiftCreationCode)
#End Region

#Region " PublisherStatementEndMonth Property Definition "
		' PublisherStatementEndMonth is an Integer with no MinValue or MaxValue. The schema does
		' not limit it to 1 through 12, so a value of 13 is not excluded by these settings.
		Dim objPublisherStatementEndMonth As New IntegerValuePropertyInfo
		With objPublisherStatementEndMonth
			.Name = "PublisherStatementEndMonth"
			.ColumnName = "PUBLISHER_STATEMENT_END_MONTH"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publisher Statement End Month"
			.Description = "This value property displays the publisher statement end month."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPublisherStatementEndMonth)
#End Region

#Region " DonorTimeFrameCode Property Definition "
		' DonorTimeFrameCode is looked up with Type DONOR_TIME_FRAME.
		Dim objDonorTimeFrameCode As New CodePropertyInfo
		With objDonorTimeFrameCode
			.Name = "DonorTimeFrameCode"
			.ColumnName = "DONOR_TIME_FRAME_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Donor Time Frame Code"
			.Description = "This code property displays the Donor Time Frame Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DONOR_TIME_FRAME", False))
		End With
		objSchema.Add(objDonorTimeFrameCode)
#End Region

#Region " MajorDonorThresholdAmount Property Definition "
		' MajorDonorThresholdAmount is a Decimal with no range or default set in this schema.
		Dim objMajorDonorThresholdAmount As New DecimalValuePropertyInfo
		With objMajorDonorThresholdAmount
			.Name = "MajorDonorThresholdAmount"
			.ColumnName = "MAJOR_DONOR_THRESHOLD_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Major Donor Threshold Amount"
			.Description = "This value property displays the major donor threshold amount."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objMajorDonorThresholdAmount)
#End Region

#Region " IncludeSoftCreditsInDonorClassFlag Property Definition "
		' Three donor-class flags follow. Each is a Boolean with DefaultValue False, so soft
		' credits, pledges and planned giving are left out of donor classes until each flag is
		' turned on.
		Dim objIncludeSoftCreditsInDonorClassFlag As New BooleanValuePropertyInfo
		With objIncludeSoftCreditsInDonorClassFlag
			.Name = "IncludeSoftCreditsInDonorClassFlag"
			.ColumnName = "INCLUDE_SOFT_CREDITS_IN_DONOR_CLASS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include Soft Credits In Donor Class Flag"
			.Description = "This value property displays the include soft credits in donor class flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludeSoftCreditsInDonorClassFlag)
#End Region

#Region " IncludePledgesInDonorGivingClassFlag Property Definition "
		' IncludePledgesInDonorGivingClassFlag is the pledge flag of the three, with the same
		' False default.
		Dim objIncludePledgesInDonorGivingClassFlag As New BooleanValuePropertyInfo
		With objIncludePledgesInDonorGivingClassFlag
			.Name = "IncludePledgesInDonorGivingClassFlag"
			.ColumnName = "INCLUDE_PLEDGES_IN_DONOR_GIVING_CLASS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include Pledges In Donor Giving Class Flag"
			.Description = "This value property displays the include pledges in donor giving class flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludePledgesInDonorGivingClassFlag)
#End Region

#Region " IncludePlannedGivingInDonorGivingClassFlag Property Definition "
		' IncludePlannedGivingInDonorGivingClassFlag is the planned-giving flag, the last of the
		' three, with the same False default.
		Dim objIncludePlannedGivingInDonorGivingClassFlag As New BooleanValuePropertyInfo
		With objIncludePlannedGivingInDonorGivingClassFlag
			.Name = "IncludePlannedGivingInDonorGivingClassFlag"
			.ColumnName = "INCLUDE_PLANNED_GIVING_IN_DONOR_GIVING_CLASS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include Planned Giving In Donor Giving Class Flag"
			.Description = "This value property displays the include planned giving in donor giving class flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludePlannedGivingInDonorGivingClassFlag)
#End Region

#Region " AutoAssignSalesTerritoryFlag Property Definition "
		' AutoAssignSalesTerritoryFlag defaults to False. The two territory codes that follow are
		' defined whether or not the flag is on.
		Dim objAutoAssignSalesTerritoryFlag As New BooleanValuePropertyInfo
		With objAutoAssignSalesTerritoryFlag
			.Name = "AutoAssignSalesTerritoryFlag"
			.ColumnName = "AUTO_ASSIGN_SALES_TERRITORY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Auto Assign Sales Territory Flag"
			.Description = "This value property displays the auto assign sales territory flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAutoAssignSalesTerritoryFlag)
#End Region

#Region " AddressTerritorySourceCode Property Definition "
		' AddressTerritorySourceCode is looked up with Type ADDRESS_TERRITORY_SOURCE under
		' Subsystem APP.
		Dim objAddressTerritorySourceCode As New CodePropertyInfo
		With objAddressTerritorySourceCode
			.Name = "AddressTerritorySourceCode"
			.ColumnName = "ADDRESS_TERRITORY_SOURCE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Address Territory Source Code"
			.Description = "This code property displays the Address Territory Source Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TERRITORY_SOURCE", False))
		End With
		objSchema.Add(objAddressTerritorySourceCode)
#End Region

#Region " SalesTerritoryCustomerTypeCode Property Definition "
		' SalesTerritoryCustomerTypeCode is looked up with Type SALES_TERRITORY_CUSTOMER_TYPE.
		Dim objSalesTerritoryCustomerTypeCode As New CodePropertyInfo
		With objSalesTerritoryCustomerTypeCode
			.Name = "SalesTerritoryCustomerTypeCode"
			.ColumnName = "SALES_TERRITORY_CUSTOMER_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Sales Territory Customer Type Code"
			.Description = "This code property displays the Sales Territory Customer Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "SALES_TERRITORY_CUSTOMER_TYPE", False))
		End With
		objSchema.Add(objSalesTerritoryCustomerTypeCode)
#End Region

#Region " SalesCalculationMethodCode Property Definition "
		' SalesCalculationMethodCode is looked up under Subsystem APP. It is separate from
		' ShippingCalculationCode, which uses Subsystem ORD.
		Dim objSalesCalculationMethodCode As New CodePropertyInfo
		With objSalesCalculationMethodCode
			.Name = "SalesCalculationMethodCode"
			.ColumnName = "SALES_CALCULATION_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Sales Calculation Method Code"
			.Description = "This code property displays the Sales Calculation Method Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "SALES_CALCULATION_METHOD", False))
		End With
		objSchema.Add(objSalesCalculationMethodCode)
#End Region

#Region " NetSalesSubtractsCouponAmountFlag Property Definition "
		' NetSalesSubtractsCouponAmountFlag defaults to False.
		Dim objNetSalesSubtractsCouponAmountFlag As New BooleanValuePropertyInfo
		With objNetSalesSubtractsCouponAmountFlag
			.Name = "NetSalesSubtractsCouponAmountFlag"
			.ColumnName = "NET_SALES_SUBTRACTS_COUPON_AMOUNT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Net Sales Subtracts Coupon Amount Flag"
			.Description = "This value property displays the net sales subtracts coupon amount flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objNetSalesSubtractsCouponAmountFlag)
#End Region

#Region " DefaultPackageStatusCode Property Definition "
		' DefaultPackageStatusCode is the last status default here, with Type
		' DEFAULT_PACKAGE_STATUS.
		Dim objDefaultPackageStatusCode As New CodePropertyInfo
		With objDefaultPackageStatusCode
			.Name = "DefaultPackageStatusCode"
			.ColumnName = "DEFAULT_PACKAGE_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Package Status Code"
			.Description = "This code property displays the Default Package Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_PACKAGE_STATUS", False))
		End With
		objSchema.Add(objDefaultPackageStatusCode)
#End Region

#Region " SubAuditPersonalQuestion Property Definition "
		' SubAuditPersonalQuestion is a free-text string with no MaxLength.
		Dim objSubAuditPersonalQuestion As New StringValuePropertyInfo
		With objSubAuditPersonalQuestion
			.Name = "SubAuditPersonalQuestion"
			.ColumnName = "SUB_AUDIT_PERSONAL_QUESTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sub Audit Personal Question"
			.Description = "This value property displays the sub audit personal question."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSubAuditPersonalQuestion)
#End Region

#Region " DefaultMeetingLimitedSeatsThreshold Property Definition "
		' DefaultMeetingLimitedSeatsThreshold is an Integer with no range, so zero and negative
		' values are not excluded by this schema.
		Dim objDefaultMeetingLimitedSeatsThreshold As New IntegerValuePropertyInfo
		With objDefaultMeetingLimitedSeatsThreshold
			.Name = "DefaultMeetingLimitedSeatsThreshold"
			.ColumnName = "DEFAULT_MEETING_LIMITED_SEATS_THRESHOLD"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Meeting Limited Seats Threshold"
			.Description = "This value property displays the default meeting limited seats threshold."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultMeetingLimitedSeatsThreshold)
#End Region

#Region " DefaultInventoryLimitedQuantityThreshold Property Definition "
		' DefaultInventoryLimitedQuantityThreshold is the inventory counterpart of the meeting
		' threshold, also without a range.
		Dim objDefaultInventoryLimitedQuantityThreshold As New IntegerValuePropertyInfo
		With objDefaultInventoryLimitedQuantityThreshold
			.Name = "DefaultInventoryLimitedQuantityThreshold"
			.ColumnName = "DEFAULT_INVENTORY_LIMITED_QUANTITY_THRESHOLD"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Inventory Limited Quantity Threshold"
			.Description = "This value property displays the default inventory limited quantity threshold."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultInventoryLimitedQuantityThreshold)
#End Region

#Region " DefaultInventoryWebDisplayOutOfStockFlag Property Definition "
		' DefaultInventoryWebDisplayOutOfStockFlag defaults to False.
		Dim objDefaultInventoryWebDisplayOutOfStockFlag As New BooleanValuePropertyInfo
		With objDefaultInventoryWebDisplayOutOfStockFlag
			.Name = "DefaultInventoryWebDisplayOutOfStockFlag"
			.ColumnName = "DEFAULT_INVENTORY_WEB_DISPLAY_OUT_OF_STOCK_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Inventory Web Display Out Of Stock Flag"
			.Description = "This value property displays the default inventory web display out of stock flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDefaultInventoryWebDisplayOutOfStockFlag)
#End Region

#Region " CalculateDiscountForCRT Property Definition "
		' The first of twelve CalculateDiscountFor flags, one for each suffix: CRT, MBR, MISC,
		' MTG, SUB, TRN, XBT, ADV, ECD, FAC, INV and PCK. Each maps to a column of the same name
		' in upper case and defaults to False.
		Dim objCalculateDiscountForCRT As New BooleanValuePropertyInfo
		With objCalculateDiscountForCRT
			.Name = "CalculateDiscountForCRT"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_CRT"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For CRT"
			.Description = "This value property displays the calculate discount for crt."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForCRT)
#End Region

#Region " CalculateDiscountForMBR Property Definition "
		' CalculateDiscountForMBR is the MBR flag of the twelve, with the same settings.
		Dim objCalculateDiscountForMBR As New BooleanValuePropertyInfo
		With objCalculateDiscountForMBR
			.Name = "CalculateDiscountForMBR"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_MBR"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For MBR"
			.Description = "This value property displays the calculate discount for mbr."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForMBR)
#End Region

#Region " CalculateDiscountForMISC Property Definition "
		' MISC is the only suffix in the series longer than three letters; the column name repeats
		' it exactly, as CALCULATE_DISCOUNT_FOR_MISC.
		Dim objCalculateDiscountForMISC As New BooleanValuePropertyInfo
		With objCalculateDiscountForMISC
			.Name = "CalculateDiscountForMISC"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_MISC"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For MISC"
			.Description = "This value property displays the calculate discount for misc."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForMISC)
#End Region

#Region " CalculateDiscountForMTG Property Definition "
		' CalculateDiscountForMTG is the MTG flag.
		Dim objCalculateDiscountForMTG As New BooleanValuePropertyInfo
		With objCalculateDiscountForMTG
			.Name = "CalculateDiscountForMTG"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_MTG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For MTG"
			.Description = "This value property displays the calculate discount for mtg."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForMTG)
#End Region

#Region " CalculateDiscountForSUB Property Definition "
		' CalculateDiscountForSUB is the SUB flag.
		Dim objCalculateDiscountForSUB As New BooleanValuePropertyInfo
		With objCalculateDiscountForSUB
			.Name = "CalculateDiscountForSUB"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_SUB"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For SUB"
			.Description = "This value property displays the calculate discount for sub."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForSUB)
#End Region

#Region " CalculateDiscountForTRN Property Definition "
		' CalculateDiscountForTRN is the TRN flag.
		Dim objCalculateDiscountForTRN As New BooleanValuePropertyInfo
		With objCalculateDiscountForTRN
			.Name = "CalculateDiscountForTRN"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_TRN"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For TRN"
			.Description = "This value property displays the calculate discount for trn."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForTRN)
#End Region

#Region " CalculateDiscountForXBT Property Definition "
		' CalculateDiscountForXBT is the XBT flag.
		Dim objCalculateDiscountForXBT As New BooleanValuePropertyInfo
		With objCalculateDiscountForXBT
			.Name = "CalculateDiscountForXBT"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_XBT"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For XBT"
			.Description = "This value property displays the calculate discount for xbt."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForXBT)
#End Region

#Region " CalculateDiscountForADV Property Definition "
		' CalculateDiscountForADV is the ADV flag. The series is not in alphabetical order, so a
		' missing suffix is easier to spot by counting the twelve regions than by scanning.
		Dim objCalculateDiscountForADV As New BooleanValuePropertyInfo
		With objCalculateDiscountForADV
			.Name = "CalculateDiscountForADV"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_ADV"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For ADV"
			.Description = "This value property displays the calculate discount for adv."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForADV)
#End Region

#Region " CalculateDiscountForECD Property Definition "
		' CalculateDiscountForECD is the ECD flag.
		Dim objCalculateDiscountForECD As New BooleanValuePropertyInfo
		With objCalculateDiscountForECD
			.Name = "CalculateDiscountForECD"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_ECD"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For ECD"
			.Description = "This value property displays the calculate discount for ecd."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForECD)
#End Region

#Region " CalculateDiscountForFAC Property Definition "
		' CalculateDiscountForFAC is the FAC flag.
		Dim objCalculateDiscountForFAC As New BooleanValuePropertyInfo
		With objCalculateDiscountForFAC
			.Name = "CalculateDiscountForFAC"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_FAC"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For FAC"
			.Description = "This value property displays the calculate discount for fac."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForFAC)
#End Region

#Region " CalculateDiscountForINV Property Definition "
		' CalculateDiscountForINV is the INV flag.
		Dim objCalculateDiscountForINV As New BooleanValuePropertyInfo
		With objCalculateDiscountForINV
			.Name = "CalculateDiscountForINV"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_INV"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For INV"
			.Description = "This value property displays the calculate discount for inv."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForINV)
#End Region

#Region " CalculateDiscountForPCK Property Definition "
		' CalculateDiscountForPCK is the last of the twelve discount flags.
		Dim objCalculateDiscountForPCK As New BooleanValuePropertyInfo
		With objCalculateDiscountForPCK
			.Name = "CalculateDiscountForPCK"
			.ColumnName = "CALCULATE_DISCOUNT_FOR_PCK"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Calculate Discount For PCK"
			.Description = "This value property displays the calculate discount for pck."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCalculateDiscountForPCK)
#End Region

#Region " DefaultPurchasingGroupBillShipCode Property Definition "
		' DefaultPurchasingGroupBillShipCode is looked up with Type
		' DEFAULT_PURCHASING_GROUP_BILL_SHIP. It is not one of the status defaults, but its Type
		' follows the same "column name without _CODE" rule.
		Dim objDefaultPurchasingGroupBillShipCode As New CodePropertyInfo
		With objDefaultPurchasingGroupBillShipCode
			.Name = "DefaultPurchasingGroupBillShipCode"
			.ColumnName = "DEFAULT_PURCHASING_GROUP_BILL_SHIP_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Default Purchasing Group Bill Ship Code"
			.Description = "This code property displays the Default Purchasing Group Bill Ship Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_PURCHASING_GROUP_BILL_SHIP", False))
		End With
		objSchema.Add(objDefaultPurchasingGroupBillShipCode)
#End Region

#Region " OrganizationWebsiteURL Property Definition "
		' OrganizationWebsiteURL is a plain string with no MaxLength or format rule, so the schema
		' does not check that the value is a well-formed URL.
		Dim objOrganizationWebsiteURL As New StringValuePropertyInfo
		With objOrganizationWebsiteURL
			.Name = "OrganizationWebsiteURL"
			.ColumnName = "ORGANIZATION_WEBSITE_URL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Website URL"
			.Description = "This value property displays the organization website url."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOrganizationWebsiteURL)
#End Region

#Region " UseFreeShippingFlag Property Definition "
		' UseFreeShippingFlag is the YES_NO flag that opens the free-shipping settings. The flags
		' and descriptions after it are defined whatever its value.
		Dim objUseFreeShippingFlag As New BooleanValuePropertyInfo
		With objUseFreeShippingFlag
			.Name = "UseFreeShippingFlag"
			.ColumnName = "USE_FREE_SHIPPING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Use Free Shipping"
			.Description = "Use Free Shipping"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objUseFreeShippingFlag)
#End Region

#Region " FreeShippingOnlineOnly Property Definition "
		' FreeShippingOnlineOnly defaults to False.
		Dim objFreeShippingOnlineOnly As New BooleanValuePropertyInfo
		With objFreeShippingOnlineOnly
			.Name = "FreeShippingOnlineOnly"
			.ColumnName = "FREE_SHIPPING_ONLINE_ONLY"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free Shipping Online Only"
			.Description = "This value property displays the free shipping online only."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFreeShippingOnlineOnly)
#End Region

#Region " FreeShippingDomesticOnly Property Definition "
		' FreeShippingDomesticOnly defaults to False.
		Dim objFreeShippingDomesticOnly As New BooleanValuePropertyInfo
		With objFreeShippingDomesticOnly
			.Name = "FreeShippingDomesticOnly"
			.ColumnName = "FREE_SHIPPING_DOMESTIC_ONLY"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free Shipping Domestic Only"
			.Description = "This value property displays the free shipping domestic only."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFreeShippingDomesticOnly)
#End Region

#Region " FreeShippingDomesticShipViaDescription Property Definition "
		' A 50-character description with TypeRef MEDIUM_DESCRIPTION. Its column name ends in
		' DESCR rather than DESCRIPTION, so the ColumnName string must be kept as written.
		Dim objFreeShippingDomesticShipViaDescription As New StringValuePropertyInfo
		With objFreeShippingDomesticShipViaDescription
			.Name = "FreeShippingDomesticShipViaDescription"
			.ColumnName = "FREE_SHIPPING_DOMESTIC_SHIP_VIA_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free-Shipping Domestic Ship-Via Description"
			.Description = "Free-Shipping Domestic Ship-Via Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objFreeShippingDomesticShipViaDescription)
#End Region

#Region " FreeShippingInternationalShipViaDescription Property Definition "
		' The property says International while its column says FOREIGN
		' (FREE_SHIPPING_FOREIGN_SHIP_VIA_DESCR). A search by one word will miss the other. Its
		' length and TypeRef match the domestic description.
		Dim objFreeShippingInternationalShipViaDescription As New StringValuePropertyInfo
		With objFreeShippingInternationalShipViaDescription
			.Name = "FreeShippingInternationalShipViaDescription"
			.ColumnName = "FREE_SHIPPING_FOREIGN_SHIP_VIA_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free-Shipping International Ship-Via Description"
			.Description = "Free-Shipping International Ship-Via Description"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objFreeShippingInternationalShipViaDescription)
#End Region

#Region " MaxYearsOutToCreateRepeatingMeetings Property Definition "
		' MaxYearsOutToCreateRepeatingMeetings is an Integer with no range or default.
		Dim objMaxYearsOutToCreateRepeatingMeetings As New IntegerValuePropertyInfo
		With objMaxYearsOutToCreateRepeatingMeetings
			.Name = "MaxYearsOutToCreateRepeatingMeetings"
			.ColumnName = "MAX_YEARS_OUT_TO_CREATE_REPEATING_MEETINGS"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Max Years Out To Create Repeating Meetings"
			.Description = "This value property displays the max years out to create repeating meetings."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objMaxYearsOutToCreateRepeatingMeetings)
#End Region

#Region " MeetingGenericCalenderImageResourceId Property Definition "
		' Unlike ImageId, this Long has no MinValue, MaxValue or TypeRef. The spelling "Calender"
		' appears in both Name and ColumnName and must be kept for the mapping.
		Dim objMeetingGenericCalenderImageResourceId As New LongValuePropertyInfo
		With objMeetingGenericCalenderImageResourceId
			.Name = "MeetingGenericCalenderImageResourceId"
			.ColumnName = "MEETING_GENERIC_CALENDER_IMAGE_RESOURCE_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Meeting Generic Calender Image Resource ID"
			.Description = "This value property displays the meeting generic calender image resource id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objMeetingGenericCalenderImageResourceId)
#End Region

#Region " EFT681ResultWaitDays Property Definition "
		' EFT681ResultWaitDays is the last value property. It is an Integer with no range, and
		' after it only list properties follow.
		Dim objEFT681ResultWaitDays As New IntegerValuePropertyInfo
		With objEFT681ResultWaitDays
			.Name = "EFT681ResultWaitDays"
			.ColumnName = "EFT681_RESULT_WAIT_DAYS"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "EFT681 Result Wait Days"
			.Description = "This value property displays the eft681 result wait days."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objEFT681ResultWaitDays)
#End Region

#Region " BusinessCardSetup List Property Definition "
		' BusinessCardSetup is the first list property. It is one-to-one, with MaxOccurs 1, and
		' its element Type is the single IApplicationBusinessCardSetup while
		' TargetCollectionInterface is the list interface. It joins on OrganizationUnitId alone,
		' so matching rows are chosen by unit id whatever their organization.
		Dim lstBusinessCardSetup As New ListPropertyInfo
		With lstBusinessCardSetup
			.Name = "BusinessCardSetup"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Business Card Setup"
			.Description = "This list property displays the business card setup."
			.IsValueType = False
			' For the one-to-one lists, Type names the item interface and
			' TargetCollectionInterface names its collection. For the one-to-many lists below,
			' both are set to the same collection interface.
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetupList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' The first string names a property of this item, here the key region defined above.
			' The second names the property it is matched against on the target side. A typo in
			' either string is not caught when this code is compiled.
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBusinessCardSetup)
#End Region

#Region " EventControls List Property Definition "
		' EventControls shows the pattern most lists below repeat. Type and
		' TargetCollectionInterface are the same collection interface, MinOccurs and MaxOccurs are
		' both 0, and rows are matched on both OrganizationId and OrganizationUnitId.
		Dim lstEventControls As New ListPropertyInfo
		With lstEventControls
			.Name = "EventControls"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControls)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Event Controls"
			.Description = "This list property displays the event controls."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControls)
			.Relationship.MinOccurs = 0
			' In this schema, MaxOccurs 0 appears only together with OneToMany, while every
			' one-to-one list sets MaxOccurs 1. A new list should follow the same pairing.
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' The relationship type and the occurrence counts are set separately. Changing one
			' without the other leaves a region that matches neither of the two patterns used
			' here.
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEventControls)
#End Region

#Region " Certifications List Property Definition "
		' Certifications draws from the CertificationInfo namespace. These list regions reach into
		' many namespaces outside ApplicationInfo, but all of them are keyed by this unit's two
		' key properties.
		Dim lstCertifications As New ListPropertyInfo
		With lstCertifications
			.Name = "Certifications"
			.Type = GetType(Global.CALNENIX.API.CertificationInfo.ICertifications)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Certifications"
			.Description = "This list property displays the certifications."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CertificationInfo.ICertifications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCertifications)
#End Region

#Region " GLARAccountPairs List Property Definition "
		' The first of seven consecutive GeneralLedgerInfo lists: AR account pairs, cash accounts,
		' companies, product account defaults, revenue account pairs, shipping accounts and system
		' accounts. All are one-to-many on both keys.
		Dim lstGLARAccountPairs As New ListPropertyInfo
		With lstGLARAccountPairs
			.Name = "GLARAccountPairs"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GLAR Account Pairs"
			.Description = "This list property displays the glar account pairs."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLARAccountPairs)
#End Region

#Region " GLCashAccounts List Property Definition "
		' GLCashAccounts follows the general-ledger pattern, one-to-many on both keys.
		Dim lstGLCashAccounts As New ListPropertyInfo
		With lstGLCashAccounts
			.Name = "GLCashAccounts"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Cash Accounts"
			.Description = "This list property displays the gl cash accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLCashAccounts)
#End Region

#Region " GLCompanies List Property Definition "
		' GLCompanies, like the other general-ledger lists, has MinOccurs 0, so a unit with no GL
		' companies is still valid under this schema.
		Dim lstGLCompanies As New ListPropertyInfo
		With lstGLCompanies
			.Name = "GLCompanies"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLCompanies)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Companies"
			.Description = "This list property displays the gl companies."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLCompanies)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLCompanies)
#End Region

#Region " GLProductAccountDefaults List Property Definition "
		' GLProductAccountDefaults has the same one-to-many settings on both keys.
		Dim lstGLProductAccountDefaults As New ListPropertyInfo
		With lstGLProductAccountDefaults
			.Name = "GLProductAccountDefaults"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Product Account Defaults"
			.Description = "This list property displays the gl product account defaults."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLProductAccountDefaults)
#End Region

#Region " GLRevenueAccountPairs List Property Definition "
		' GLRevenueAccountPairs has the same one-to-many settings on both keys.
		Dim lstGLRevenueAccountPairs As New ListPropertyInfo
		With lstGLRevenueAccountPairs
			.Name = "GLRevenueAccountPairs"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Revenue Account Pairs"
			.Description = "This list property displays the gl revenue account pairs."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLRevenueAccountPairs)
#End Region

#Region " GLShippingAccounts List Property Definition "
		' GLShippingAccounts has the same one-to-many settings on both keys.
		Dim lstGLShippingAccounts As New ListPropertyInfo
		With lstGLShippingAccounts
			.Name = "GLShippingAccounts"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL Shipping Accounts"
			.Description = "This list property displays the gl shipping accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLShippingAccounts)
#End Region

#Region " GLSystemAccounts List Property Definition "
		' GLSystemAccounts is the last of the seven general-ledger lists.
		Dim lstGLSystemAccounts As New ListPropertyInfo
		With lstGLSystemAccounts
			.Name = "GLSystemAccounts"
			.Type = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLSystemAccounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GL System Accounts"
			.Description = "This list property displays the gl system accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.GeneralLedgerInfo.IGLSystemAccounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGLSystemAccounts)
#End Region

#Region " FundRaisingAppeals List Property Definition "
		' Five consecutive FundRaisingInfo lists start here: appeals, campaigns, funds,
		' recognition structures and teams. Each is one-to-many on both keys.
		Dim lstFundRaisingAppeals As New ListPropertyInfo
		With lstFundRaisingAppeals
			.Name = "FundRaisingAppeals"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Appeals"
			.Description = "This list property displays the fund raising appeals."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingAppeals)
#End Region

#Region " FundRaisingCampaigns List Property Definition "
		' FundRaisingCampaigns has the same settings as appeals.
		Dim lstFundRaisingCampaigns As New ListPropertyInfo
		With lstFundRaisingCampaigns
			.Name = "FundRaisingCampaigns"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Campaigns"
			.Description = "This list property displays the fund raising campaigns."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingCampaigns)
#End Region

#Region " FundRaisingFunds List Property Definition "
		' FundRaisingFunds has the same settings as appeals.
		Dim lstFundRaisingFunds As New ListPropertyInfo
		With lstFundRaisingFunds
			.Name = "FundRaisingFunds"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Funds"
			.Description = "This list property displays the fund raising funds."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingFunds)
#End Region

#Region " FundRaisingRecognitionStructures List Property Definition "
		' FundRaisingRecognitionStructures has the same settings as appeals.
		Dim lstFundRaisingRecognitionStructures As New ListPropertyInfo
		With lstFundRaisingRecognitionStructures
			.Name = "FundRaisingRecognitionStructures"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Recognition Structures"
			.Description = "This list property displays the fund raising recognition structures."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingRecognitionStructures)
#End Region

#Region " FundRaisingTeams List Property Definition "
		' FundRaisingTeams is the last of the first fund-raising group. More fund-raising lists
		' appear near the end of the schema.
		Dim lstFundRaisingTeams As New ListPropertyInfo
		With lstFundRaisingTeams
			.Name = "FundRaisingTeams"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingTeams)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Teams"
			.Description = "This list property displays the fund raising teams."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingTeams)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingTeams)
#End Region

#Region " LockBoxParameter List Property Definition "
		' LockBoxParameter is one-to-one, with the single ILockBoxParameter as element Type and
		' ILockBoxParameters as collection. Its pairs list OrganizationUnitId before
		' OrganizationId, the reverse of most regions, but the join still uses both keys.
		Dim lstLockBoxParameter As New ListPropertyInfo
		With lstLockBoxParameter
			.Name = "LockBoxParameter"
			.Type = GetType(Global.CALNENIX.API.LockBoxInfo.ILockBoxParameter)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Lock Box Parameter"
			.Description = "This list property displays the lock box parameter."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.LockBoxInfo.ILockBoxParameters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstLockBoxParameter)
#End Region

#Region " MembershipGroups List Property Definition "
		' MembershipGroups is one-to-many on both keys. MembershipCounts and the dues-schedule
		' lists appear later with the same settings.
		Dim lstMembershipGroups As New ListPropertyInfo
		With lstMembershipGroups
			.Name = "MembershipGroups"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipGroups)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Groups"
			.Description = "This list property displays the membership groups."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipGroups)
#End Region

#Region " MarketingListMasters List Property Definition "
		' MarketingListMasters is one-to-many on both keys.
		Dim lstMarketingListMasters As New ListPropertyInfo
		With lstMarketingListMasters
			.Name = "MarketingListMasters"
			.Type = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingListMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Marketing List Masters"
			.Description = "This list property displays the marketing list masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingListMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMarketingListMasters)
#End Region

#Region " CallCenterParameter List Property Definition "
		' CallCenterParameter is one-to-one, unlike CallCenterStaffAssignments that follows. Its
		' element Type is ICallCenterParameter and its collection ICallCenterParameters. It
		' matches on both keys in the usual order.
		Dim lstCallCenterParameter As New ListPropertyInfo
		With lstCallCenterParameter
			.Name = "CallCenterParameter"
			.Type = GetType(Global.CALNENIX.API.CallCenterInfo.ICallCenterParameter)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Call Center Parameter"
			.Description = "This list property displays the call center parameter."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CallCenterInfo.ICallCenterParameters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCallCenterParameter)
#End Region

#Region " CallCenterStaffAssignments List Property Definition "
		' CallCenterStaffAssignments is the one-to-many partner of the call-center parameter,
		' keyed the same way.
		Dim lstCallCenterStaffAssignments As New ListPropertyInfo
		With lstCallCenterStaffAssignments
			.Name = "CallCenterStaffAssignments"
			.Type = GetType(Global.CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Call Center Staff Assignments"
			.Description = "This list property displays the call center staff assignments."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCallCenterStaffAssignments)
#End Region

#Region " OrderDomesticShipCountries List Property Definition "
		' Five consecutive OrderInfo lists start here: domestic ship countries, purchasing groups,
		' sales taxes, shipping masters and VAT taxes.
		Dim lstOrderDomesticShipCountries As New ListPropertyInfo
		With lstOrderDomesticShipCountries
			.Name = "OrderDomesticShipCountries"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDomesticShipCountries)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Domestic Ship Countries"
			.Description = "This list property displays the order domestic ship countries."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDomesticShipCountries)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDomesticShipCountries)
#End Region

#Region " OrderPurchasingGroups List Property Definition "
		' OrderPurchasingGroups is one-to-many on both keys; DefaultPurchasingGroupBillShipCode
		' above is a separate coded column that this list does not reference.
		Dim lstOrderPurchasingGroups As New ListPropertyInfo
		With lstOrderPurchasingGroups
			.Name = "OrderPurchasingGroups"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderPurchasingGroups)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Purchasing Groups"
			.Description = "This list property displays the order purchasing groups."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderPurchasingGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderPurchasingGroups)
#End Region

#Region " OrderSalesTaxes List Property Definition "
		' OrderSalesTaxes is one-to-many on both keys.
		Dim lstOrderSalesTaxes As New ListPropertyInfo
		With lstOrderSalesTaxes
			.Name = "OrderSalesTaxes"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesTaxes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Sales Taxes"
			.Description = "This list property displays the order sales taxes."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesTaxes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderSalesTaxes)
#End Region

#Region " OrderShippingMasters List Property Definition "
		' OrderShippingMasters is one-to-many on both keys.
		Dim lstOrderShippingMasters As New ListPropertyInfo
		With lstOrderShippingMasters
			.Name = "OrderShippingMasters"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderShippingMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Shipping Masters"
			.Description = "This list property displays the order shipping masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderShippingMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderShippingMasters)
#End Region

#Region " OrderVATTaxes List Property Definition "
		' OrderVATTaxes is the last of this order group.
		Dim lstOrderVATTaxes As New ListPropertyInfo
		With lstOrderVATTaxes
			.Name = "OrderVATTaxes"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderVATTaxes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order VAT Taxes"
			.Description = "This list property displays the order vat taxes."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderVATTaxes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderVATTaxes)
#End Region

#Region " ProductDiscounts List Property Definition "
		' ProductDiscounts is one-to-many on both keys. It sits apart from the twelve
		' CalculateDiscountFor flags, which are columns of this table rather than rows of a list.
		Dim lstProductDiscounts As New ListPropertyInfo
		With lstProductDiscounts
			.Name = "ProductDiscounts"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductDiscounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Discounts"
			.Description = "This list property displays the product discounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductDiscounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductDiscounts)
#End Region

#Region " ProductQuickPicks List Property Definition "
		' ProductQuickPicks is one-to-many on both keys.
		Dim lstProductQuickPicks As New ListPropertyInfo
		With lstProductQuickPicks
			.Name = "ProductQuickPicks"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductQuickPicks)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Quick Picks"
			.Description = "This list property displays the product quick picks."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductQuickPicks)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductQuickPicks)
#End Region

#Region " RateStructures List Property Definition "
		' RateStructures is one-to-many on both keys.
		Dim lstRateStructures As New ListPropertyInfo
		With lstRateStructures
			.Name = "RateStructures"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IRateStructures)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Rate Structures"
			.Description = "This list property displays the rate structures."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IRateStructures)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRateStructures)
#End Region

#Region " TranscriptCourses List Property Definition "
		' TranscriptCourses and TranscriptExams follow the standard pattern. Further
		' TranscriptInfo lists appear later in the schema.
		Dim lstTranscriptCourses As New ListPropertyInfo
		With lstTranscriptCourses
			.Name = "TranscriptCourses"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCourses)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Courses"
			.Description = "This list property displays the transcript courses."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCourses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptCourses)
#End Region

#Region " TranscriptExams List Property Definition "
		' TranscriptExams has the same settings as TranscriptCourses.
		Dim lstTranscriptExams As New ListPropertyInfo
		With lstTranscriptExams
			.Name = "TranscriptExams"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptExams)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Exams"
			.Description = "This list property displays the transcript exams."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptExams)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptExams)
#End Region

#Region " AdvertisingMediaList List Property Definition "
		' AdvertisingMediaList is one-to-many on both keys.
		Dim lstAdvertisingMediaList As New ListPropertyInfo
		With lstAdvertisingMediaList
			.Name = "AdvertisingMediaList"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Media List"
			.Description = "This list property displays the advertising media list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingMediaList)
#End Region

#Region " EftInfoList List Property Definition "
		' EftInfoList is one-to-many on both keys.
		Dim lstEftInfoList As New ListPropertyInfo
		With lstEftInfoList
			.Name = "EftInfoList"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Eft Info List"
			.Description = "This list property displays the eft info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEftInfoList)
#End Region

#Region " Broadcasts List Property Definition "
		' Broadcasts uses an interface named for organization-unit broadcasts. The property Name
		' is the short form, and callers use that Name.
		Dim lstBroadcasts As New ListPropertyInfo
		With lstBroadcasts
			.Name = "Broadcasts"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcasts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Broadcasts"
			.Description = "This list property displays the broadcasts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcasts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBroadcasts)
#End Region

#Region " SalesCommissions List Property Definition "
		' SalesCommissions is one-to-many on both keys.
		Dim lstSalesCommissions As New ListPropertyInfo
		With lstSalesCommissions
			.Name = "SalesCommissions"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Sales Commissions"
			.Description = "This list property displays the sales commissions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSalesCommissions)
#End Region

#Region " AdvertisingProductDefaults List Property Definition "
		' The Name AdvertisingProductDefaults differs from the interface
		' IApplicationOrganizationUnitAdvertisingProdDefaults, which abbreviates Product. A search
		' for one form of the word will not find the other.
		Dim lstAdvertisingProductDefaults As New ListPropertyInfo
		With lstAdvertisingProductDefaults
			.Name = "AdvertisingProductDefaults"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaults)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Product Defaults"
			.Description = "This list property displays the advertising product defaults."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaults)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingProductDefaults)
#End Region

#Region " ApplicationImages List Property Definition "
		' ApplicationImages is one-to-one, matched on ImageId rather than on the unit keys.
		' Despite the plural Name, its element Type is the single IApplicationImage.
		' ApplicationImage near the end has the same Type, collection, counts and pair, so both
		' reach the same image row.
		Dim lstApplicationImages As New ListPropertyInfo
		With lstApplicationImages
			.Name = "ApplicationImages"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImage)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Images"
			.Description = "This list property displays the application images."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImages)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' The join uses the ImageId value of this row, so a unit whose ImageId is unset or
			' outside its 0 to 999999999999 range has no image to match.
			.Relationship.Add(New RelationshipPair("ImageId", "ImageId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationImages)
#End Region

#Region " CreditCardReqAnswers List Property Definition "
		' CreditCardReqAnswers is one-to-many on both keys.
		Dim lstCreditCardReqAnswers As New ListPropertyInfo
		With lstCreditCardReqAnswers
			.Name = "CreditCardReqAnswers"
			.Type = GetType(Global.CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Credit Card Req Answers"
			.Description = "This list property displays the credit card req answers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCreditCardReqAnswers)
#End Region

#Region " CustomerActivities List Property Definition "
		' A run of CustomerInfo lists starts here: activities, AP vendors, credit cards, credit
		' info, current membership info and customers. Each is keyed by the unit's two key
		' properties.
		Dim lstCustomerActivities As New ListPropertyInfo
		With lstCustomerActivities
			.Name = "CustomerActivities"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Activities"
			.Description = "This list property displays the customer activities."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerActivities)
#End Region

#Region " CustomerAPVendors List Property Definition "
		' CustomerAPVendors is one-to-many on both keys.
		Dim lstCustomerAPVendors As New ListPropertyInfo
		With lstCustomerAPVendors
			.Name = "CustomerAPVendors"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAPVendors)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer AP Vendors"
			.Description = "This list property displays the customer ap vendors."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAPVendors)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerAPVendors)
#End Region

#Region " CustomerCreditCards List Property Definition "
		' CustomerCreditCards is one-to-many on both keys.
		Dim lstCustomerCreditCards As New ListPropertyInfo
		With lstCustomerCreditCards
			.Name = "CustomerCreditCards"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCards)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Credit Cards"
			.Description = "This list property displays the customer credit cards."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCards)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerCreditCards)
#End Region

#Region " CustomerCreditInfoList List Property Definition "
		' CustomerCreditInfoList is one-to-many on both keys.
		Dim lstCustomerCreditInfoList As New ListPropertyInfo
		With lstCustomerCreditInfoList
			.Name = "CustomerCreditInfoList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Credit Info List"
			.Description = "This list property displays the customer credit info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerCreditInfoList)
#End Region

#Region " CustomerCurrentMembershipInfoList List Property Definition "
		' CustomerCurrentMembershipInfoList is one-to-many on both keys.
		Dim lstCustomerCurrentMembershipInfoList As New ListPropertyInfo
		With lstCustomerCurrentMembershipInfoList
			.Name = "CustomerCurrentMembershipInfoList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Current Membership Info List"
			.Description = "This list property displays the customer current membership info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerCurrentMembershipInfoList)
#End Region

#Region " Customers List Property Definition "
		' Customers returns all customers sharing this unit's keys. This differs from
		' CustomerNameInfo further down, which reaches one customer through MasterCustomerId and
		' SubCustomerId.
		Dim lstCustomers As New ListPropertyInfo
		With lstCustomers
			.Name = "Customers"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customers"
			.Description = "This list property displays the customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomers)
#End Region

#Region " ARBatches List Property Definition "
		' Three AccountingInfo lists follow: AR batches, transactions and vouchers, each
		' one-to-many on both keys.
		Dim lstARBatches As New ListPropertyInfo
		With lstARBatches
			.Name = "ARBatches"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARBatches)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AR Batches"
			.Description = "This list property displays the ar batches."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARBatches)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstARBatches)
#End Region

#Region " ARTransactions List Property Definition "
		' ARTransactions has the same settings as ARBatches.
		Dim lstARTransactions As New ListPropertyInfo
		With lstARTransactions
			.Name = "ARTransactions"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AR Transactions"
			.Description = "This list property displays the ar transactions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstARTransactions)
#End Region

#Region " ARVouchers List Property Definition "
		' ARVouchers has the same settings as ARBatches.
		Dim lstARVouchers As New ListPropertyInfo
		With lstARVouchers
			.Name = "ARVouchers"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARVouchers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AR Vouchers"
			.Description = "This list property displays the ar vouchers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARVouchers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstARVouchers)
#End Region

#Region " LockBoxMapMasters List Property Definition "
		' LockBoxMapMasters is one-to-many on both keys. It differs from LockBoxParameter above,
		' which is one-to-one.
		Dim lstLockBoxMapMasters As New ListPropertyInfo
		With lstLockBoxMapMasters
			.Name = "LockBoxMapMasters"
			.Type = GetType(Global.CALNENIX.API.LockBoxInfo.ILockBoxMapMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Lock Box Map Masters"
			.Description = "This list property displays the lock box map masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.LockBoxInfo.ILockBoxMapMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstLockBoxMapMasters)
#End Region

#Region " MembershipCounts List Property Definition "
		' MembershipCounts is one-to-many on both keys.
		Dim lstMembershipCounts As New ListPropertyInfo
		With lstMembershipCounts
			.Name = "MembershipCounts"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipCounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Counts"
			.Description = "This list property displays the membership counts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipCounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipCounts)
#End Region

#Region " MembershipDuesSchedules List Property Definition "
		' MembershipDuesSchedules and MembershipDuesScheduleDetails are separate lists, each
		' joined to this unit directly. Neither is defined here as a child of the other.
		Dim lstMembershipDuesSchedules As New ListPropertyInfo
		With lstMembershipDuesSchedules
			.Name = "MembershipDuesSchedules"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Dues Schedules"
			.Description = "This list property displays the membership dues schedules."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipDuesSchedules)
#End Region

#Region " MembershipDuesScheduleDetails List Property Definition "
		' MembershipDuesScheduleDetails is joined to the unit directly, like the schedules list.
		Dim lstMembershipDuesScheduleDetails As New ListPropertyInfo
		With lstMembershipDuesScheduleDetails
			.Name = "MembershipDuesScheduleDetails"
			.Type = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Membership Dues Schedule Details"
			.Description = "This list property displays the membership dues schedule details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMembershipDuesScheduleDetails)
#End Region

#Region " MarketingMarketMasters List Property Definition "
		' MarketingMarketMasters is one-to-many on both keys.
		Dim lstMarketingMarketMasters As New ListPropertyInfo
		With lstMarketingMarketMasters
			.Name = "MarketingMarketMasters"
			.Type = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Marketing Market Masters"
			.Description = "This list property displays the marketing market masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMarketingMarketMasters)
#End Region

#Region " OrderSalesRepCustomers List Property Definition "
		' OrderSalesRepCustomers is one-to-many on both keys.
		Dim lstOrderSalesRepCustomers As New ListPropertyInfo
		With lstOrderSalesRepCustomers
			.Name = "OrderSalesRepCustomers"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Sales Rep Customers"
			.Description = "This list property displays the order sales rep customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderSalesRepCustomers)
#End Region

#Region " OrderMasters List Property Definition "
		' OrderMasters is one-to-many on both keys.
		Dim lstOrderMasters As New ListPropertyInfo
		With lstOrderMasters
			.Name = "OrderMasters"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Masters"
			.Description = "This list property displays the order masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderMasters)
#End Region

#Region " Products List Property Definition "
		' Products is one-to-many on both keys.
		Dim lstProducts As New ListPropertyInfo
		With lstProducts
			.Name = "Products"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Products"
			.Description = "This list property displays the products."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProducts)
#End Region

#Region " ProductWarehouses List Property Definition "
		' ProductWarehouses is one-to-many on both keys. It is a list and is not tied to
		' ClosestWarehouseFlag, which is a column of this table.
		Dim lstProductWarehouses As New ListPropertyInfo
		With lstProductWarehouses
			.Name = "ProductWarehouses"
			.Type = GetType(Global.CALNENIX.API.ProductInfo.IProductWarehouses)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Warehouses"
			.Description = "This list property displays the product warehouses."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProductWarehouses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductWarehouses)
#End Region

#Region " SecurityUsers List Property Definition "
		' SecurityUsers and SecurityUserGroups follow the standard one-to-many pattern.
		Dim lstSecurityUsers As New ListPropertyInfo
		With lstSecurityUsers
			.Name = "SecurityUsers"
			.Type = GetType(Global.CALNENIX.API.SecurityInfo.ISecurityUsers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Security Users"
			.Description = "This list property displays the security users."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SecurityInfo.ISecurityUsers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSecurityUsers)
#End Region

#Region " SecurityUserGroups List Property Definition "
		' SecurityUserGroups has the same settings as SecurityUsers.
		Dim lstSecurityUserGroups As New ListPropertyInfo
		With lstSecurityUserGroups
			.Name = "SecurityUserGroups"
			.Type = GetType(Global.CALNENIX.API.SecurityInfo.ISecurityUserGroups)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Security User Groups"
			.Description = "This list property displays the security user groups."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SecurityInfo.ISecurityUserGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSecurityUserGroups)
#End Region

#Region " TranscriptCustomerControls List Property Definition "
		' TranscriptCustomerControls is one-to-many on both keys.
		Dim lstTranscriptCustomerControls As New ListPropertyInfo
		With lstTranscriptCustomerControls
			.Name = "TranscriptCustomerControls"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerControls)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Customer Controls"
			.Description = "This list property displays the transcript customer controls."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerControls)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptCustomerControls)
#End Region

#Region " TranscriptCustomerTranscripts List Property Definition "
		' TranscriptCustomerTranscripts is one-to-many on both keys. NewCustomerTranscriptInfo
		' below uses the same interface and pairs.
		Dim lstTranscriptCustomerTranscripts As New ListPropertyInfo
		With lstTranscriptCustomerTranscripts
			.Name = "TranscriptCustomerTranscripts"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Customer Transcripts"
			.Description = "This list property displays the transcript customer transcripts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptCustomerTranscripts)
#End Region

#Region " TranscriptPrograms List Property Definition "
		' TranscriptPrograms is one-to-many on both keys.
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
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptPrograms)
#End Region

#Region " ReportingRunDates List Property Definition "
		' ReportingRunDates and ReportingUserSetupList follow the standard one-to-many pattern.
		Dim lstReportingRunDates As New ListPropertyInfo
		With lstReportingRunDates
			.Name = "ReportingRunDates"
			.Type = GetType(Global.CALNENIX.API.ReportingInfo.IReportingRunDates)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Reporting Run Dates"
			.Description = "This list property displays the reporting run dates."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ReportingInfo.IReportingRunDates)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstReportingRunDates)
#End Region

#Region " ReportingUserSetupList List Property Definition "
		' ReportingUserSetupList has the same settings as ReportingRunDates.
		Dim lstReportingUserSetupList As New ListPropertyInfo
		With lstReportingUserSetupList
			.Name = "ReportingUserSetupList"
			.Type = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserSetupList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Reporting User Setup List"
			.Description = "This list property displays the reporting user setup list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserSetupList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstReportingUserSetupList)
#End Region

#Region " ExhibitionCustomerValues List Property Definition "
		' Two ExhibitionInfo lists follow, customer values and space credits, each one-to-many on
		' both keys.
		Dim lstExhibitionCustomerValues As New ListPropertyInfo
		With lstExhibitionCustomerValues
			.Name = "ExhibitionCustomerValues"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Customer Values"
			.Description = "This list property displays the exhibition customer values."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionCustomerValues)
#End Region

#Region " ExhibitionSpaceCredits List Property Definition "
		' ExhibitionSpaceCredits has the same settings as ExhibitionCustomerValues.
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
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionSpaceCredits)
#End Region

#Region " CustomerNameInfo List Property Definition "
		' CustomerNameInfo is one-to-one, with element ICustomer and collection ICustomers. It is
		' matched on MasterCustomerId and SubCustomerId instead of the unit keys, so it reaches
		' the single customer named in those two columns.
		Dim lstCustomerNameInfo As New ListPropertyInfo
		With lstCustomerNameInfo
			.Name = "CustomerNameInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Name Info"
			.Description = "This list property displays the customer name info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' Both pairs refer to the value regions above. A SubCustomerId outside -999 to 999 or
			' a MasterCustomerId longer than the runtime length would already fall outside those
			' properties' settings.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerNameInfo)
#End Region

#Region " Addresses List Property Definition "
		' Addresses is one-to-many on both keys.
		Dim lstAddresses As New ListPropertyInfo
		With lstAddresses
			.Name = "Addresses"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAddresses)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Addresses"
			.Description = "This list property displays the addresses."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAddresses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAddresses)
#End Region

#Region " ReceiptTypes List Property Definition "
		' The Name ReceiptTypes maps to IARReceiptTypes in AccountingInfo. The property name drops
		' the AR prefix that the interface carries.
		Dim lstReceiptTypes As New ListPropertyInfo
		With lstReceiptTypes
			.Name = "ReceiptTypes"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARReceiptTypes)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Receipt Types"
			.Description = "This list property displays the receipt types."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARReceiptTypes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstReceiptTypes)
#End Region

#Region " NewCustomerTranscriptInfo List Property Definition "
		' NewCustomerTranscriptInfo has the same Type, collection, counts and pairs as
		' TranscriptCustomerTranscripts. The two differ only in Name, Caption and Description, so
		' both return the same rows under different names.
		Dim lstNewCustomerTranscriptInfo As New ListPropertyInfo
		With lstNewCustomerTranscriptInfo
			.Name = "NewCustomerTranscriptInfo"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "New Customer Transcript Info"
			.Description = "This list property displays the new customer transcript info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstNewCustomerTranscriptInfo)
#End Region

#Region " UserOrganization List Property Definition "
		' UserOrganization is one-to-one, with the single IPersonaSecurityOrganizationMember as
		' element and its plural as collection. It matches on both unit keys.
		Dim lstUserOrganization As New ListPropertyInfo
		With lstUserOrganization
			.Name = "UserOrganization"
			.Type = GetType(Global.CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "User Organization"
			.Description = "This list property displays the user organization."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstUserOrganization)
#End Region

#Region " NewTranscriptUpload List Property Definition "
		' NewTranscriptUpload is one-to-many on both keys, with the ITranscriptUploads interface
		' as both Type and collection.
		Dim lstNewTranscriptUpload As New ListPropertyInfo
		With lstNewTranscriptUpload
			.Name = "NewTranscriptUpload"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptUploads)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "New Transcript Upload"
			.Description = "This list property displays the new transcript upload."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptUploads)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstNewTranscriptUpload)
#End Region

#Region " TranscriptCETypeMappingInfo List Property Definition "
		' TranscriptCETypeMappingInfo is one-to-many on both keys.
		Dim lstTranscriptCETypeMappingInfo As New ListPropertyInfo
		With lstTranscriptCETypeMappingInfo
			.Name = "TranscriptCETypeMappingInfo"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCETypeMappings)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript CE Type Mapping Info"
			.Description = "This list property displays the transcript ce type mapping info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCETypeMappings)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptCETypeMappingInfo)
#End Region

#Region " SubscriptionAuditHistoryInfo List Property Definition "
		' SubscriptionAuditHistoryInfo is one-to-many on both keys.
		Dim lstSubscriptionAuditHistoryInfo As New ListPropertyInfo
		With lstSubscriptionAuditHistoryInfo
			.Name = "SubscriptionAuditHistoryInfo"
			.Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Audit History Info"
			.Description = "This list property displays the subscription audit history info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubscriptionAuditHistoryInfo)
#End Region

#Region " BPAExportViewList List Property Definition "
		' BPAExportViewList is one-to-many on both keys, drawn from MiscellaneousInfo.
		Dim lstBPAExportViewList As New ListPropertyInfo
		With lstBPAExportViewList
			.Name = "BPAExportViewList"
			.Type = GetType(Global.CALNENIX.API.MiscellaneousInfo.IBPAExportViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "BPA Export View List"
			.Description = "This list property displays the bpa export view list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MiscellaneousInfo.IBPAExportViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBPAExportViewList)
#End Region

#Region " ApplicationImage List Property Definition "
		' ApplicationImage repeats the ApplicationImages settings exactly: the same one-to-one
		' join on ImageId with MaxOccurs 1. A change to how images are joined has to be made in
		' both regions.
		Dim lstApplicationImage As New ListPropertyInfo
		With lstApplicationImage
			.Name = "ApplicationImage"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImage)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Image"
			.Description = "This list property displays the application image."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImages)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ImageId", "ImageId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationImage)
#End Region

#Region " WebProductListing List Property Definition "
		' WebProductListing is one-to-many on both keys, with the same interface used as Type and
		' collection.
		Dim lstWebProductListing As New ListPropertyInfo
		With lstWebProductListing
			.Name = "WebProductListing"
			.Type = GetType(Global.CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Product Listing"
			.Description = "This list property displays the web product listing."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebProductListing)
#End Region

#Region " AbstractReviewProcessBases List Property Definition "
		' AbstractReviewProcessBases is one-to-many on both keys.
		Dim lstAbstractReviewProcessBases As New ListPropertyInfo
		With lstAbstractReviewProcessBases
			.Name = "AbstractReviewProcessBases"
			.Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Abstract Review Process Bases"
			.Description = "This list property displays the abstract review process bases."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAbstractReviewProcessBases)
#End Region

#Region " OrganizationInfo List Property Definition "
		' OrganizationInfo is one-to-one and matched on OrganizationId alone, the first key part.
		' It reaches the parent organization row shared by every unit of that organization.
		Dim lstOrganizationInfo As New ListPropertyInfo
		With lstOrganizationInfo
			.Name = "OrganizationInfo"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganization)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Organization Info"
			.Description = "This list property displays the organization info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrganizationInfo)
#End Region

#Region " FundEventAccounts List Property Definition "
		' The Name FundEventAccounts is shorter than its interface IFundRaisingEventAccounts.
		Dim lstFundEventAccounts As New ListPropertyInfo
		With lstFundEventAccounts
			.Name = "FundEventAccounts"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Event Accounts"
			.Description = "This list property displays the fund event accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundEventAccounts)
#End Region

#Region " FundRaisingEventMasters List Property Definition "
		' FundRaisingEventMasters is one-to-many on both keys.
		Dim lstFundRaisingEventMasters As New ListPropertyInfo
		With lstFundRaisingEventMasters
			.Name = "FundRaisingEventMasters"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Event Masters"
			.Description = "This list property displays the fund raising event masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingEventMasters)
#End Region

#Region " EventTeamLinkView List Property Definition "
		' EventTeamLinkView uses a FundRaisingInfo view-list interface as both Type and
		' collection, keyed like the other lists.
		Dim lstEventTeamLinkView As New ListPropertyInfo
		With lstEventTeamLinkView
			.Name = "EventTeamLinkView"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Event Team Link View"
			.Description = "This list property displays the event team link view."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEventTeamLinkView)
#End Region

#Region " AuctionItems List Property Definition "
		' The Name AuctionItems maps to IFundRaisingAuctionItemViewList.
		Dim lstAuctionItems As New ListPropertyInfo
		With lstAuctionItems
			.Name = "AuctionItems"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Auction Items"
			.Description = "This list property displays the auction items."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAuctionItems)
#End Region

#Region " EventDefaultMaps List Property Definition "
		' EventDefaultMaps is one-to-many on both keys.
		Dim lstEventDefaultMaps As New ListPropertyInfo
		With lstEventDefaultMaps
			.Name = "EventDefaultMaps"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMaps)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Event Default Maps"
			.Description = "This list property displays the event default maps."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMaps)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEventDefaultMaps)
#End Region

#Region " ApplicationQuestions List Property Definition "
		' ApplicationQuestions is one-to-many on both keys.
		Dim lstApplicationQuestions As New ListPropertyInfo
		With lstApplicationQuestions
			.Name = "ApplicationQuestions"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationQuestions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Questions"
			.Description = "This list property displays the application questions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationQuestions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationQuestions)
#End Region

#Region " Badges List Property Definition "
		' The Name Badges maps to IMeetingBadgeConfigMasters in MeetingInfo.
		Dim lstBadges As New ListPropertyInfo
		With lstBadges
			.Name = "Badges"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Badges"
			.Description = "This list property displays the badges."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBadges)
#End Region

#Region " FreeShippingPromotionTextList List Property Definition "
		' FreeShippingPromotionTextList is the last list. It maps to IOrderFreeShippingTextList, a
		' list of rows that sits alongside the free-shipping flag and description columns of this
		' table.
		Dim lstFreeShippingPromotionTextList As New ListPropertyInfo
		With lstFreeShippingPromotionTextList
			.Name = "FreeShippingPromotionTextList"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderFreeShippingTextList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Free Shipping Promotion Text List"
			.Description = "This list property displays the free shipping promotion text list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderFreeShippingTextList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFreeShippingPromotionTextList)
#End Region

		' The schema is added to Me.Schemas only here, after every property region. A region
		' placed after this call would not be part of the registered schema.
		Me.Schemas.Add(objSchema)
	End Sub

End Class

End Namespace
