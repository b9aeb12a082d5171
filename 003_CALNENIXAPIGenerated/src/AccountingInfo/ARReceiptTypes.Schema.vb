' Defines how receipt-type items map to the columns of table FAR_RECEIPT_TYPE, and supplies
' property descriptors for the item type. InitializeSchema builds one property info per value,
' code or list property. It sets each one's column, type, caption, limits and load priority inside
' a With block, adds it to a local schema, and only then moves on to the next. Relationship pairs
' link each item to GL cash accounts through the three key values, and to merchant records through
' PaymentHandler. PropertyDescriptors does not use the schema: it resolves the run-time type for
' IARReceiptType and either calls that type's own shared method or falls back to TypeDescriptor.
' Option Strict On forbids implicit narrowing, so the reflected result has to be converted with
' CType.
Option Strict On
Imports System.Reflection
Imports CALNENIX.API.Core
Namespace AccountingInfo
Partial Public Class ARReceiptTypes
	''' <summary>
	''' Builds the single schema for table FAR_RECEIPT_TYPE. Each property info maps an API property
	''' name to a column, and each is added in the order written here. The schema takes its name
	''' from the list interface's full name.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' The schema is typed as ISchema, so only interface members are set here. It stays local
		' until it is registered at the end, so an exception in any property setup leaves Schemas
		' unchanged.
		Dim newSchema As ISchema = New Schema()
		' Name is the only schema setting here that is not a literal, so the schema name follows
		' whatever list interface this instance holds.
		newSchema.Name = _ListInterface.FullName
		newSchema.ItemCaption = "AR Receipt Type"
		' Every ColumnName set below names a column of this table, and DatabaseObjectType on the
		' following setting marks the object as a table.
		newSchema.TableName = "FAR_RECEIPT_TYPE"
		' CBool("False") evaluates to False.
		newSchema.UsePrimarySearchGroup = Cbool("False")
		newSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

		' Each property goes through the same three steps: create the property info, set its
		' members in a With block, then pass it to newSchema.Add. A property is therefore never
		' added half configured.
		Dim OrganizationIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With OrganizationIdPropertyInfo 
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			' For value properties, Type always matches the property info class: String with
			' StringValuePropertyInfo, Int32 with IntegerValuePropertyInfo, Int64 with
			' LongValuePropertyInfo, DateTime with DateValuePropertyInfo and Boolean with
			' BooleanValuePropertyInfo. Keep the two in step when changing a property's type.
			.Type = GetType(System.String)
			' StandardProperty is used for plain values. The three code properties use
			' CodeProperty and the two lists use ListProperty.
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the organization ID."
			' IsValueType is True for every scalar and code property and False only for the two
			' list properties.
			.IsValueType = True
			.IsRequired = True
			' The key is OrganizationId, OrganizationUnitId and ReceiptTypeCode at positions 1, 2
			' and 3. Fill and the GLCashAccounts link use the same three values.
			.KeyPosition = 1
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			' Limited to 8 characters and stored in upper case, like OrganizationUnitId.
			.MaxLength = 8
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' TypeRef ORG is shared with OrganizationUnitId, but MaxLength and Capitalization are
			' set separately on each, so editing one property's limits leaves the other unchanged.
			.TypeRef = "ORG"
		End With
		newSchema.Add(OrganizationIdPropertyInfo)
		Dim OrganizationUnitIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With OrganizationUnitIdPropertyInfo 
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.MaxLength = 8
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "ORG"
		End With
		newSchema.Add(OrganizationUnitIdPropertyInfo)
		Dim DescriptionPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With DescriptionPropertyInfo 
			.Name = "Description"
			.ColumnName = "DESCR"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			' Description and WebDescription are both required and share TypeRef
			' MEDIUM_DESCRIPTION. Neither sets a MaxLength here, unlike the organization and user
			' columns.
			.IsRequired = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		newSchema.Add(DescriptionPropertyInfo)
		Dim WebDescriptionPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With WebDescriptionPropertyInfo 
			.Name = "WebDescription"
			.ColumnName = "WEB_DESCR"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Web Description"
			.Description = "This value property displays the Web description."
			.IsValueType = True
			.IsRequired = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		newSchema.Add(WebDescriptionPropertyInfo)
		Dim WebUsagePropertyInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
		With WebUsagePropertyInfo 
			.Name = "WebUsage"
			.ColumnName = "WEB_USAGE"
			' Int32 pairs with IntegerValuePropertyInfo, and the bounds set below fit well inside
			' its range.
			.Type = GetType(System.Int32)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Web Usage"
			.Description = "This value property displays the Web usage."
			.IsValueType = True
			.IsRequired = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			' WebUsage allows -999 to 999. DisplayOrder uses the same SORT_ORDER type but allows
			' only 0 to 999. Both default to 0.
			.DefaultValue = 0
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' SORT_ORDER is shared with DisplayOrder, but the limits are set per property. For
			' example, -5 is inside WebUsage's bounds but below DisplayOrder's minimum of 0.
			.TypeRef = "SORT_ORDER"
		End With
		newSchema.Add(WebUsagePropertyInfo)
		Dim DisplayOrderPropertyInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
		With DisplayOrderPropertyInfo 
			.Name = "DisplayOrder"
			.ColumnName = "DISPLAY_ORDER"
			.Type = GetType(System.Int32)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Display Order"
			.Description = "This value property displays the order."
			.IsValueType = True
			.IsRequired = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "SORT_ORDER"
		End With
		newSchema.Add(DisplayOrderPropertyInfo)
		' Card start digits and card length are strings, not numbers. They are optional, and the
		' uppercase rule has no effect on digits.
		Dim CCStartDigitsPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With CCStartDigitsPropertyInfo 
			.Name = "CCStartDigits"
			.ColumnName = "CC_START_DIGITS"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Start Digits"
			.Description = "This value property displays the credit card start digits."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' This is the same CODE_CODE TypeRef as ReceiptTypeCode. No MaxLength is set on this
			' property or on CCLength.
			.TypeRef = "CODE_CODE"
		End With
		newSchema.Add(CCStartDigitsPropertyInfo)
		Dim CCLengthPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With CCLengthPropertyInfo 
			.Name = "CCLength"
			.ColumnName = "CC_LENGTH"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Credit Card Length"
			.Description = "This value property displays the credit card length"
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "CODE_CODE"
		End With
		newSchema.Add(CCLengthPropertyInfo)
		Dim AddedByPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With AddedByPropertyInfo 
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			' The four add and change columns are loaded with Audit priority, not LazyLoad. Only
			' AddedBy and AddedOn are required.
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Audit
			' AddedBy and ChangedBy share the USER_ID TypeRef, a MaxLength of 20 and the uppercase
			' rule, each set separately in its own block.
			.MaxLength = 20
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "USER_ID"
		End With
		newSchema.Add(AddedByPropertyInfo)
		Dim AddedOnPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo
		With AddedOnPropertyInfo 
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			' DateTime pairs with DateValuePropertyInfo. This TypeRef is written in lower case as
			' datetime, unlike the other TypeRef values, and is kept exactly as written.
			.Type = GetType(System.DateTime)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.IsRequired = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Audit
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "datetime"
		End With
		newSchema.Add(AddedOnPropertyInfo)
		Dim ChangedByPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With ChangedByPropertyInfo 
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Audit
			.MaxLength = 20
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "USER_ID"
		End With
		newSchema.Add(ChangedByPropertyInfo)
		Dim ChangedOnPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo
		With ChangedOnPropertyInfo 
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Audit
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "datetime"
		End With
		newSchema.Add(ChangedOnPropertyInfo)
		Dim ConcurrencyIdPropertyInfo As LongValuePropertyInfo = New LongValuePropertyInfo
		With ConcurrencyIdPropertyInfo 
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			' Int64 pairs with LongValuePropertyInfo. The L suffix on the bounds below makes their
			' Long type explicit, matching Int64.
			.Type = GetType(System.Int64)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			' ConcurrencyId is required but, unlike WebUsage and DisplayOrder, has no DefaultValue
			' set here.
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			' Twelve-digit limit either way, from -999,999,999,999 to 999,999,999,999, well inside
			' Int64.
			.MinValue = -999999999999L
			.MaxValue = 999999999999L
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "CONCURRENCY_ID"
		End With
		newSchema.Add(ConcurrencyIdPropertyInfo)
		Dim CreditCardReceiptFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With CreditCardReceiptFlagPropertyInfo 
			.Name = "CreditCardReceiptFlag"
			.ColumnName = "CREDIT_CARD_RECEIPT_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Credit Card"
			.Description = "This value property allows for the setting of the Credit Card Receipt flag."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			' Among the Boolean columns, CreditCardReceiptFlag, DefaultForNewBatchFlag and
			' ValidateCheckDigitFlag default to False, ActiveFlag defaults to True, and
			' eCheckReceiptFlag sets no default.
			.DefaultValue = False
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' YES_NO is the TypeRef of every Boolean property that has a column. The two flags
			' without a column set no TypeRef.
			.TypeRef = "YES_NO"
		End With
		newSchema.Add(CreditCardReceiptFlagPropertyInfo)
		Dim DefaultForNewBatchFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With DefaultForNewBatchFlagPropertyInfo 
			.Name = "DefaultForNewBatchFlag"
			.ColumnName = "DEFAULT_FOR_NEW_BATCH_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Default for New Batch"
			.Description = "This value property allows for the setting of the Default For New Batch flag."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.DefaultValue = False
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "YES_NO"
		End With
		newSchema.Add(DefaultForNewBatchFlagPropertyInfo)
		Dim ReceiptTypeCodePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With ReceiptTypeCodePropertyInfo 
			.Name = "ReceiptTypeCode"
			.ColumnName = "RECEIPT_TYPE_CODE"
			.Type = GetType(System.String)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Receipt Type"
			.Description = "This value property displays the receipt type code."
			.IsValueType = True
			' The uppercase rule is set on all three key parts: OrganizationId, OrganizationUnitId
			' and this code.
			.IsRequired = True
			' The receipt type code is part of the key. It can be set on a new record but is
			' read-only on update, which keeps the three-part key used by GLCashAccounts stable.
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 3
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' CODE_CODE is set with no MaxLength, unlike the two 8-character organization key
			' parts.
			.TypeRef = "CODE_CODE"
		End With
		' ReceiptTypeCode is the sixteenth property added yet has KeyPosition 3, so key order is
		' declared through KeyPosition, separately from where the Add call falls.
		newSchema.Add(ReceiptTypeCodePropertyInfo)
		Dim ValidateCheckDigitFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With ValidateCheckDigitFlagPropertyInfo 
			.Name = "ValidateCheckDigitFlag"
			.ColumnName = "VALIDATE_CHECK_DIGIT_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Validate Check Digit"
			.Description = "This value property allows for the setting of the Validate Check Digit flag."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.DefaultValue = False
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "YES_NO"
		End With
		newSchema.Add(ValidateCheckDigitFlagPropertyInfo)
		Dim eCheckReceiptFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With eCheckReceiptFlagPropertyInfo 
			.Name = "eCheckReceiptFlag"
			.ColumnName = "ECHECK_RECEIPT_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "eCheck"
			.Description = "This value property allows for the setting of the eCheck Receipt flag."
			.IsValueType = True
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "YES_NO"
		End With
		newSchema.Add(eCheckReceiptFlagPropertyInfo)
		Dim ActiveFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With ActiveFlagPropertyInfo 
			.Name = "ActiveFlag"
			' The only mapped column with no DatabaseFillPriority. It defaults to True, so new
			' receipt types start active.
			.ColumnName = "Active_Flag"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Active"
			.Description = "This value property allows for the setting of the Active flag."
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			.TypeRef = "YES_NO"
		End With
		newSchema.Add(ActiveFlagPropertyInfo)
		Dim AvailabilityPropertyInfo As CodePropertyInfo = New CodePropertyInfo
		With AvailabilityPropertyInfo
			.Name = "Availability"
			.ColumnName = "AVAILABILITY_CODE"
			.IsValueType = True
			' Code properties are typed AppCode rather than String, and their allowed values are
			' named by the Subsystem and Type parameters added below.
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Availability"
			.Description = "This code property displays the Availability codes."
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.IsRequired = True
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' Availability values must come from the FAR subsystem's RECEIPT_AVAILABILITY codes.
			' This is the only code property marked required.
			.Parameters.Add(New CodeParameter("Subsystem","FAR", False))
			.Parameters.Add(New CodeParameter("Type","RECEIPT_AVAILABILITY", False))
		End with
		newSchema.Add(AvailabilityPropertyInfo)
		Dim PaymentHandlerPropertyInfo As CodePropertyInfo = New CodePropertyInfo
		With PaymentHandlerPropertyInfo
			.Name = "PaymentHandler"
			' PaymentHandler is not required. When it has no value, the Merchants relationship has
			' nothing to compare with InterfaceName.
			.ColumnName = "PAYMENT_HANDLER_CODE"
			.IsValueType = True
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Payment Handler"
			.Description = "This code property displays the different payment handlers."
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' Codes come from CCP PAYMENT_HANDLER. This value also selects the Merchants rows, so
			' changing it changes which merchants match.
			.Parameters.Add(New CodeParameter("Subsystem","CCP", False))
			.Parameters.Add(New CodeParameter("Type","PAYMENT_HANDLER", False))
		End with
		newSchema.Add(PaymentHandlerPropertyInfo)
		Dim CreditCardTypeCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo
		With CreditCardTypeCodePropertyInfo
			.Name = "CreditCardTypeCode"
			.ColumnName = "CREDIT_CARD_TYPE_CODE"
			.IsValueType = True
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Credit Card Type"
			.Description = "This code property allows for the setting of the Credit Card Type."
			.DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.LazyLoad
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' CCP is the same subsystem that PaymentHandler uses, while Availability uses FAR.
			.Parameters.Add(New CodeParameter("Subsystem","CCP", False))
			' Card type codes come from CCP CREDIT_CARD_TYPE, not from the FAR subsystem.
			.Parameters.Add(New CodeParameter("Type","CREDIT_CARD_TYPE", False))
		End with
		newSchema.Add(CreditCardTypeCodePropertyInfo)
		' One receipt type links to many GL cash accounts. They are matched on all three key
		' values: organization, organization unit and receipt type code.
		Dim GLCashAccountsPropertyInfo As ListPropertyInfo = New ListPropertyInfo
		With GLCashAccountsPropertyInfo 
			.Name = "GLCashAccounts"
			' Type and Relationship.TargetCollectionInterface are set to the same interface. The
			' list is typed as the collection interface, not as a single item.
			.Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
			.Caption = "GL Cash Account Info"
			.Description = "This list property displays the GL cash accounts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts) 
			' MinOccurs 0 lets a receipt type have no GL cash accounts at all.
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Each RelationshipPair names a property on this item and the matching property on the
			' target, both as strings. Renaming OrganizationId, OrganizationUnitId or
			' ReceiptTypeCode on either side means updating these strings too.
			' ValuePropogationFlags is spelled as in that enum.
			.Relationship.Add(New RelationshipPair("OrganizationId","OrganizationId",True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId","OrganizationUnitId",True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ReceiptTypeCode","ReceiptTypeCode",True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
			' This relationship is OneToMany, while Merchants below is declared OneToOne.
			.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
		End With
		newSchema.Add(GLCashAccountsPropertyInfo)
		Dim MerchantsPropertyInfo As ListPropertyInfo = New ListPropertyInfo
		With MerchantsPropertyInfo 
			.Name = "Merchants"
			.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMasters)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
			.Caption = "Merchants"
			.Description = "This list property displays the different Merchants."
			.IsValueType = False
			' As with GLCashAccounts, Type and TargetCollectionInterface name the same collection
			' interface.
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMasters) 
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Merchants are matched by comparing PaymentHandler with each master's InterfaceName,
			' not by the receipt type key.
			.Relationship.Add(New RelationshipPair("PaymentHandler","InterfaceName",True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
			' The single pair is the whole match condition. No organization value is compared, so
			' the matched merchants do not depend on the receipt type's organization or unit.
			.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
		End With
		newSchema.Add(MerchantsPropertyInfo)
		' This flag and PayPalReceiptFlag have no ColumnName, so neither maps to a column of
		' FAR_RECEIPT_TYPE. Their descriptions call them transient.
		Dim SwitchOrSoloCardFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With SwitchOrSoloCardFlagPropertyInfo 
			.Name = "SwitchOrSoloCardFlag"
			' Neither of the two flags without a column sets DatabaseFillPriority or TypeRef.
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "Switch Or Solo Card"
			.Description = "This transient property allows for the settin gof the Switch or Solo Card flag."
			.IsValueType = True
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
			' Setting DefaultValue after AccessModifier changes nothing, because each member in
			' the With block is an independent assignment.
			.DefaultValue = False
		End With
		newSchema.Add(SwitchOrSoloCardFlagPropertyInfo)
		Dim PayPalReceiptFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With PayPalReceiptFlagPropertyInfo 
			.Name = "PayPalReceiptFlag"
			.Type = GetType(System.Boolean)
			.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
			.Caption = "PayPal"
			.Description = "This transient property displays PayPal flag."
			.IsValueType = True
			' PayPalReceiptFlag sets no DefaultValue, unlike SwitchOrSoloCardFlag.
			.AccessModifier =Global.CALNENIX.Enumerations.AccessModifiers.Public 
		End With
		' After this Add the schema holds 26 property infos: 22 mapped to columns, 2 lists and 2
		' flags without a column.
		newSchema.Add(PayPalReceiptFlagPropertyInfo)

		' Registered only after every property info has been added.
		Schemas.Add(newSchema)
	End Sub

	''' <summary>
	''' Returns property descriptors for the resolved item type. A shared PropertyDescriptors method
	''' on that type takes precedence, and TypeDescriptor is used when there is none.
	''' </summary>
	Public shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Holds the reflection lookup result. It stays Nothing when the resolved type has no
		' matching public shared method.
		dim PropertyDescriptorsMethod as MethodInfo
		' Global is a Visual Basic keyword, so it is bracketed here. GetAPITypeForInterface maps
		' the item interface to its run-time type, so the descriptors follow that item type rather
		' than this list class.
		dim TypeForInterface As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceiptType))
		' FlattenHierarchy lets a public shared method declared on a base class of the item type
		' be found.
		PropertyDescriptorsMethod = TypeForInterface.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
		' GetMethod by name alone throws AmbiguousMatchException if the type has more than one
		' public shared method named PropertyDescriptors.
		if PropertyDescriptorsMethod is nothing then
			' TypeDescriptor.GetProperties returns the component-model descriptors for the type's
			' public properties.
			return System.ComponentModel.TypeDescriptor.GetProperties(TypeForInterface)
		else
			' Invoked with no target and no arguments, so the method found must be shared and take
			' no parameters, and it must return a PropertyDescriptorCollection.
			return CType(PropertyDescriptorsMethod.Invoke(nothing, nothing),System.ComponentModel.PropertyDescriptorCollection)
		end if
	End Function


End Class
End Namespace
