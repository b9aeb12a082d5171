' Fills one ISchema object with the column map of the ORDER_MASTER table and registers it on the
' collection. InitializeSchema first sets the table-level fields. It then adds one property-info
' object per column in a fixed sequence of With blocks. After those come list properties whose
' RelationshipPair entries refer back to those columns by their Name strings. The blocks share
' nothing but objSchema: each creates a fresh info object, hands it to objSchema.Add, and does not
' touch it again, and the finished schema reaches Me.Schemas only in the last statement.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

Partial Public Class OrderMasters

	''' <summary>
	''' Builds the schema of the ORDER_MASTER table: the mapped properties of OrderMaster, keyed by OrderNumber, and
	''' the child and lookup lists related to it through those keys.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' A new Schema is built on every call, and the method keeps no reference to an earlier
		' one. Running it a second time therefore reaches Me.Schemas.Add again with a different
		' object rather than reusing the first.
		Dim objSchema As ISchema = New Schema
		' FullName is the namespace-qualified name of whatever interface type _ListInterface
		' holds. The schema's name therefore changes if that interface is moved to another
		' namespace or renamed.
		objSchema.Name = Me._ListInterface.FullName
		objSchema.ItemCaption = "Order Master"
		' TableName and DatabaseObjectType apply to the whole schema. Every ColumnName set below
		' names a column of this one table, while each Name is the property-side identifier that
		' the RelationshipPair strings at the end refer to.
		objSchema.TableName = "ORDER_MASTER"
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " OrderNumber Property Definition "
		' OrderNumber is the parent side of every one-to-many list added at the end of the method.
		' Each of those lists pairs it with a property of the same name on its target, so its type
		' and length should stay in step with those targets.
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
			' OrderNumber is the only property in this method given a KeyPosition, so the key this
			' schema describes is this single column. A composite key would need a further
			' KeyPosition on another block, and none is set here.
			.KeyPosition = 1
			.MaxLength = 10
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objOrderNumber)
#End Region

#Region " OrderDate Property Definition "
		' OrderDate and AddedOn are the only two date properties marked IsRequired.
		' OrderStatusDate, XrateDate, AckLetterPrintDate, ChangedOn and ConfirmationDate are all
		' optional.
		Dim objOrderDate As New DateValuePropertyInfo
		With objOrderDate
			.Name = "OrderDate"
			.ColumnName = "ORDER_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Date"
			.Description = "This value property displays the Order Date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objOrderDate)
#End Region

#Region " Batch Property Definition "
		' Batch is optional and capped at 10 characters. It uses CapitalizationRuleEnum.Uppercase,
		' the same rule set on OrganizationId, OrganizationUnitId, AddedBy, ChangedBy, ListCode,
		' MarketCode and CouponCode.
		Dim objBatch As New StringValuePropertyInfo
		With objBatch
			.Name = "Batch"
			.ColumnName = "BATCH"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Batch"
			.Description = "This value property displays the Batch."
			.IsValueType = True
			.MaxLength = 10
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "BATCH_ID"
		End With
		objSchema.Add(objBatch)
#End Region

#Region " Application Property Definition "
		' At 120 characters, Application has the second-largest MaxLength in the schema, after
		' Comments at 2000. It is not required and has no capitalization rule.
		Dim objApplication As New StringValuePropertyInfo
		With objApplication
			.Name = "Application"
			.ColumnName = "APPLICATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Application"
			.Description = "This value property displays the application."
			.IsValueType = True
			.MaxLength = 120
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objApplication)
#End Region

#Region " OrganizationId Property Definition "
		' OrganizationId and OrganizationUnitId below are configured alike: required, 8
		' characters, Uppercase, TypeRef ORG. Together they are the first two keys of the
		' MarketCodeInfo, KeyCodeInfo and ListCodeInfo relationships, so changing either name
		' means editing three RelationshipPair lists.
		Dim objOrganizationId As New StringValuePropertyInfo
		With objOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Id"
			.Description = "This value property displays the Organization Id."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationId)
#End Region

#Region " OrganizationUnitId Property Definition "
		' Second half of the organization pair. It is paired by name with OrganizationUnitId on
		' each of the three marketing targets, after OrganizationId and before the code column.
		Dim objOrganizationUnitId As New StringValuePropertyInfo
		With objOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Organization Unit Id."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationUnitId)
#End Region

#Region " BillMasterCustomerId Property Definition "
		' BillMasterCustomerId has a fixed MaxLength of 12. The advertising-agency and employer
		' master ids read their limit from App.ApplicationRuntimeParameters instead. With
		' BillSubCustomerId it forms the two-part key of BillToCustomer and the first two keys of
		' BillAddressDetailInfo.
		Dim objBillMasterCustomerId As New StringValuePropertyInfo
		With objBillMasterCustomerId
			.Name = "BillMasterCustomerId"
			.ColumnName = "BILL_MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Master Customer Id"
			.Description = "This value property displays the Bill Master Customer Id."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objBillMasterCustomerId)
#End Region

#Region " BillSubCustomerId Property Definition "
		' BillSubCustomerId is an Integer column that, unlike its master-id partner, is not marked
		' IsRequired. The bounds 0 and 999 admit 1000 distinct values, for example 0, 1, …, 999,
		' and a value of 1000 or -1 lies outside them.
		Dim objBillSubCustomerId As New IntegerValuePropertyInfo
		With objBillSubCustomerId
			.Name = "BillSubCustomerId"
			.ColumnName = "BILL_SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Sub Customer Id"
			.Description = "This value property displays the Bill Sub Customer Id."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objBillSubCustomerId)
#End Region

#Region " BillAddressId Property Definition "
		' No TypeRef, MinValue or MaxValue is set on BillAddressId, so those stay at whatever
		' LongValuePropertyInfo starts with. It is the only key of BillAddressInfo and the third
		' of four keys in BillAddressDetailInfo.
		Dim objBillAddressId As New LongValuePropertyInfo
		With objBillAddressId
			.Name = "BillAddressId"
			.ColumnName = "BILL_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Address ID"
			.Description = "This value property displays the bill address id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBillAddressId)
#End Region

#Region " BillAddressTypeCode Property Definition "
		' Each code column follows one pattern: a CodePropertyInfo with
		' PropertyTypeEnum.AppCodeType, Type AppCode, and Subsystem and Type parameters.
		' BillAddressTypeCode, ShipAddressTypeCode and OriginalBillAddressTypeCode all carry the
		' pair ORD and ADDRESS_TYPE, so they differ only in name, column and wording.
		Dim objBillAddressTypeCode As New CodePropertyInfo
		With objBillAddressTypeCode
			.Name = "BillAddressTypeCode"
			.ColumnName = "BILL_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Bill Address Type Code"
			.Description = "This code property displays the Bill Address Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			' Parameters are added by name, with Subsystem first and Type second. Every property
			' in this method typed AppCode adds exactly these two names, and only their values
			' vary from block to block.
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		objSchema.Add(objBillAddressTypeCode)
#End Region

#Region " BillCustomerClassCode Property Definition "
		' BillCustomerClassCode and ShipCustomerClassCode are set up identically, both with
		' Subsystem CUS and Type CUSTOMER_CLASS. A change to one parameter value would normally be
		' mirrored in the other block to keep them aligned.
		Dim objBillCustomerClassCode As New CodePropertyInfo
		With objBillCustomerClassCode
			.Name = "BillCustomerClassCode"
			.ColumnName = "BILL_CUSTOMER_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Bill Customer Class Code"
			.Description = "This code property displays the Bill Customer Class Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
		End With
		objSchema.Add(objBillCustomerClassCode)
#End Region

#Region " BillCustomerStatusCode Property Definition "
		' Same Subsystem as the class code, with Type CUSTOMER_STATUS. The ship-side status code
		' further down repeats these values.
		Dim objBillCustomerStatusCode As New CodePropertyInfo
		With objBillCustomerStatusCode
			.Name = "BillCustomerStatusCode"
			.ColumnName = "BILL_CUSTOMER_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Bill Customer Status Code"
			.Description = "This code property displays the Bill Customer Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
		End With
		objSchema.Add(objBillCustomerStatusCode)
#End Region

#Region " ShipMasterCustomerId Property Definition "
		' ShipMasterCustomerId mirrors BillMasterCustomerId: required, fixed 12 characters,
		' varchar. With ShipSubCustomerId it keys ShipToCustomer and the first two keys of
		' ShipAddressDetailInfo.
		Dim objShipMasterCustomerId As New StringValuePropertyInfo
		With objShipMasterCustomerId
			.Name = "ShipMasterCustomerId"
			.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Master Customer Id"
			.Description = "This value property displays the Ship Master Customer Id."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objShipMasterCustomerId)
#End Region

#Region " ShipSubCustomerId Property Definition "
		' Same 0 to 999 range as BillSubCustomerId, giving 1000 allowed values. It is likewise not
		' required even though its master-id partner is.
		Dim objShipSubCustomerId As New IntegerValuePropertyInfo
		With objShipSubCustomerId
			.Name = "ShipSubCustomerId"
			.ColumnName = "SHIP_SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Ship Sub Customer Id"
			.Description = "This value property displays the Ship Sub Customer Id."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objShipSubCustomerId)
#End Region

#Region " ShipAddressId Property Definition "
		' Unlike BillAddressId, ShipAddressId sets TypeRef NUMERIC_ID, the TypeRef
		' AdvertisingContractId also uses. It is the only key of ShipAddressInfo and the third key
		' of ShipAddressDetailInfo.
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
		' Carries the same ORD and ADDRESS_TYPE parameters as BillAddressTypeCode. It is the
		' fourth key of ShipAddressDetailInfo, where it is paired with AddressTypeCode on the
		' target.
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

#Region " ShipCustomerClassCode Property Definition "
		' Identical parameters to BillCustomerClassCode. No relationship at the end of the method
		' uses this column.
		Dim objShipCustomerClassCode As New CodePropertyInfo
		With objShipCustomerClassCode
			.Name = "ShipCustomerClassCode"
			.ColumnName = "SHIP_CUSTOMER_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ship Customer Class Code"
			.Description = "This code property displays the Ship Customer Class Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
		End With
		objSchema.Add(objShipCustomerClassCode)
#End Region

#Region " ShipCustomerStatusCode Property Definition "
		' Identical parameters to BillCustomerStatusCode. Like the class code above, it is not
		' used as a relationship key.
		Dim objShipCustomerStatusCode As New CodePropertyInfo
		With objShipCustomerStatusCode
			.Name = "ShipCustomerStatusCode"
			.ColumnName = "SHIP_CUSTOMER_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ship Customer Status Code"
			.Description = "This code property displays the Ship Customer Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
		End With
		objSchema.Add(objShipCustomerStatusCode)
#End Region

#Region " OrderStatusCode Property Definition "
		' OrderStatusCode, OrdstsReasonCode and OrderStatusDate are three independent entries. The
		' schema records no link between them, so keeping them consistent is left to whatever code
		' writes these columns.
		Dim objOrderStatusCode As New CodePropertyInfo
		With objOrderStatusCode
			.Name = "OrderStatusCode"
			.ColumnName = "ORDER_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Order Status"
			.Description = "Order Status"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ORDER_STATUS", False))
		End With
		objSchema.Add(objOrderStatusCode)
#End Region

#Region " OrdstsReasonCode Property Definition "
		' The Subsystem is the same as OrderStatusCode's, but the Type value is ORDSTS_REASON. The
		' name is used as written, both in the Name and in the caption.
		Dim objOrdstsReasonCode As New CodePropertyInfo
		With objOrdstsReasonCode
			.Name = "OrdstsReasonCode"
			.ColumnName = "ORDSTS_REASON_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ordsts Reason Code"
			.Description = "This code property displays the Ordsts Reason Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ORDSTS_REASON", False))
		End With
		objSchema.Add(objOrdstsReasonCode)
#End Region

#Region " OrderStatusDate Property Definition "
		' OrderStatusDate is optional and, unlike most other date columns here, sets no TypeRef.
		' ConfirmationDate likewise sets none.
		Dim objOrderStatusDate As New DateValuePropertyInfo
		With objOrderStatusDate
			.Name = "OrderStatusDate"
			.ColumnName = "ORDER_STATUS_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Status Date"
			.Description = "This value property displays the order status date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOrderStatusDate)
#End Region

#Region " OriginalOrderNumber Property Definition "
		' OriginalOrderNumber shares OrderNumber's MaxLength of 10. It is the only property here
		' with PaddingDirection PrependShiftChars and a non-empty PaddingPrefix, and no
		' relationship pairs it with anything.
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
			' CChar turns the one-character string into the Char '0'. This makes the
			' String-to-Char conversion explicit rather than implicit.
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORDER_NO"
		End With
		objSchema.Add(objOriginalOrderNumber)
#End Region

#Region " HoldBillingFlag Property Definition "
		' Every Boolean property in this schema gets DefaultValue False. The six are
		' HoldBillingFlag, PosFlag, OrderCompleteFlag, FundraisingGiveEmployerCreditFlag,
		' QualifiedForFreeShipping and ManualFreeShippingFlag.
		Dim objHoldBillingFlag As New BooleanValuePropertyInfo
		With objHoldBillingFlag
			.Name = "HoldBillingFlag"
			.ColumnName = "HOLD_BILLING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Hold Billing Flag"
			.Description = "This value property displays the hold billing flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objHoldBillingFlag)
#End Region

#Region " PONumber Property Definition "
		' PONumber allows 20 characters with no capitalization rule, so its case is left as
		' entered as far as this schema is concerned.
		Dim objPONumber As New StringValuePropertyInfo
		With objPONumber
			.Name = "PONumber"
			.ColumnName = "PO_NUMBER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "PO Number"
			.Description = "This value property displays the PO number."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objPONumber)
#End Region

#Region " ShipperAccountReference Property Definition "
		' ShipperAccountReference sets no MaxLength and no TypeRef. The same holds for
		' PosCountryCode, POSWarehouseId, ShipSalesTerritory, BillSalesTerritory and
		' FreeShippingID, so their limits come from StringValuePropertyInfo's own starting values.
		Dim objShipperAccountReference As New StringValuePropertyInfo
		With objShipperAccountReference
			.Name = "ShipperAccountReference"
			.ColumnName = "SHIPPER_ACCOUNT_REFERENCE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Shipper Account Reference"
			.Description = "This value property displays the shipper account reference."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objShipperAccountReference)
#End Region

#Region " Comments Property Definition "
		' Comments has the largest MaxLength in the schema at 2000. It is also the only property
		' using TypeRef COMMENTS_LONG.
		Dim objComments As New StringValuePropertyInfo
		With objComments
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Comments"
			.Description = "This value property displays any comments."
			.IsValueType = True
			.MaxLength = 2000
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "COMMENTS_LONG"
		End With
		objSchema.Add(objComments)
#End Region

#Region " ConfirmationNumber Property Definition "
		' ConfirmationNumber and ConfirmationDate further down are separate optional columns. The
		' number is capped at 10 characters.
		Dim objConfirmationNumber As New StringValuePropertyInfo
		With objConfirmationNumber
			.Name = "ConfirmationNumber"
			.ColumnName = "CONFIRMATION_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Confirmation Number"
			.Description = "This value property displays the confirmation number."
			.IsValueType = True
			.MaxLength = 10
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objConfirmationNumber)
#End Region

#Region " OrderMethodCode Property Definition "
		' Order method code, looked up through the ORD subsystem with Type ORDER_METHOD. The
		' caption is shorter than the property name.
		Dim objOrderMethodCode As New CodePropertyInfo
		With objOrderMethodCode
			.Name = "OrderMethodCode"
			.ColumnName = "ORDER_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Order Method"
			.Description = "This code property displays the Order Method code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ORDER_METHOD", False))
		End With
		objSchema.Add(objOrderMethodCode)
#End Region

#Region " Xrate Property Definition "
		' Xrate is the only Decimal property in the schema. It sets neither MinValue nor MaxValue,
		' so it carries no range of its own here.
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
		' Exchange date stored next to Xrate. Nothing in the schema ties the two values together.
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

#Region " AckLetterMethodCode Property Definition "
		' Method code for the acknowledgement letter, using ORD subsystem and Type
		' ACK_LETTER_METHOD. It sits next to AckLetterPrintDate.
		Dim objAckLetterMethodCode As New CodePropertyInfo
		With objAckLetterMethodCode
			.Name = "AckLetterMethodCode"
			.ColumnName = "ACK_LETTER_METHOD_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ack Letter Method Code"
			.Description = "This code property displays the Ack Letter Method Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ACK_LETTER_METHOD", False))
		End With
		objSchema.Add(objAckLetterMethodCode)
#End Region

#Region " AckLetterPrintDate Property Definition "
		' The caption is just "Print Date". Screens showing this caption alone lose the
		' acknowledgement-letter context that the description keeps.
		Dim objAckLetterPrintDate As New DateValuePropertyInfo
		With objAckLetterPrintDate
			.Name = "AckLetterPrintDate"
			.ColumnName = "ACK_LETTER_PRINT_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Print Date"
			.Description = "Acknowledgement Letter Print Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAckLetterPrintDate)
#End Region

#Region " PosFlag Property Definition "
		' PosFlag is the only Boolean here with a TypeRef (YES_NO). It shares the False default
		' with the other flags.
		Dim objPosFlag As New BooleanValuePropertyInfo
		With objPosFlag
			.Name = "PosFlag"
			.ColumnName = "POS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS"
			.Description = "This value property allows for the setting of the Point-of-Sale flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPosFlag)
#End Region

#Region " PosCountryCode Property Definition "
		' Although described as a code, PosCountryCode is a plain StringValuePropertyInfo of
		' PropertyTypeEnum.ValueType. It carries none of the Subsystem and Type parameters the
		' CodePropertyInfo blocks attach.
		Dim objPosCountryCode As New StringValuePropertyInfo
		With objPosCountryCode
			.Name = "PosCountryCode"
			.ColumnName = "POS_COUNTRY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS Country"
			.Description = "This code property displays the POS Country code."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPosCountryCode)
#End Region

#Region " PosState Property Definition "
		' PosState allows 6 characters with CapitalizationRuleEnum.SmartCaps and TypeRef
		' STATE_CODE. No other property in this schema uses that rule.
		Dim objPosState As New StringValuePropertyInfo
		With objPosState
			.Name = "PosState"
			.ColumnName = "POS_STATE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS State"
			.Description = "This value property displays the point-of-sale state."
			.IsValueType = True
			.MaxLength = 6
			.Capitalization = CapitalizationRuleEnum.SmartCaps
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "STATE_CODE"
		End With
		objSchema.Add(objPosState)
#End Region

#Region " PosPostalCode Property Definition "
		' Postal code capped at 15 characters with TypeRef POSTAL_CODE. No capitalization rule is
		' set.
		Dim objPosPostalCode As New StringValuePropertyInfo
		With objPosPostalCode
			.Name = "PosPostalCode"
			.ColumnName = "POS_POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS Postal"
			.Description = "This value property displays the point-of-sale postal code."
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "POSTAL_CODE"
		End With
		objSchema.Add(objPosPostalCode)
#End Region

#Region " OriginalBillAddressId Property Definition "
		' OriginalBillAddressId and the type code after it record the original billing address
		' alongside the current BillAddressId. No relationship at the end uses either one.
		Dim objOriginalBillAddressId As New LongValuePropertyInfo
		With objOriginalBillAddressId
			.Name = "OriginalBillAddressId"
			.ColumnName = "ORIGINAL_BILL_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Bill Address ID"
			.Description = "This value property displays the original bill address id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOriginalBillAddressId)
#End Region

#Region " OriginalBillAddressTypeCode Property Definition "
		' Same ORD and ADDRESS_TYPE parameters as the current bill and ship address type codes.
		Dim objOriginalBillAddressTypeCode As New CodePropertyInfo
		With objOriginalBillAddressTypeCode
			.Name = "OriginalBillAddressTypeCode"
			.ColumnName = "ORIGINAL_BILL_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Original Bill Address Type Code"
			.Description = "This code property displays the Original Bill Address Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		objSchema.Add(objOriginalBillAddressTypeCode)
#End Region

#Region " AddedBy Property Definition "
		' The four audit properties use names that differ from their columns: AddedBy/ADDOPER,
		' AddedOn/ADDDATE, ChangedBy/MODOPER and ChangedOn/MODDATE. A lookup by property name and
		' one by column name need different strings. Only the two Added entries are IsRequired.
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
		' AddedOn is required, while ChangedOn further down is not. This fits a record that has
		' been created but never modified.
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
		' ChangedBy matches AddedBy in length (20), Uppercase rule and USER_ID TypeRef, but is not
		' required.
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
		' The literals -999999999999 and 999999999999 are outside Integer's range, so Visual Basic
		' types them as Long. That gives a span of plus or minus 999,999,999,999, twelve digits,
		' well inside Long's maximum of 9,223,372,036,854,775,807. DefaultValue 0 falls inside it,
		' and the property is required.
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
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objConcurrencyId)
#End Region

#Region " ConfirmationDate Property Definition "
		' Optional date with no TypeRef, stored apart from ConfirmationNumber.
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

#Region " OrderCompleteFlag Property Definition "
		' Another False-default flag. Nothing in the schema derives it from other columns.
		Dim objOrderCompleteFlag As New BooleanValuePropertyInfo
		With objOrderCompleteFlag
			.Name = "OrderCompleteFlag"
			.ColumnName = "ORDER_COMPLETE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Order Complete Flag"
			.Description = "This value property displays the order complete flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOrderCompleteFlag)
#End Region

#Region " AdvertisingContractId Property Definition "
		' AdvertisingContractId uses the same twelve-digit Long bounds as ConcurrencyId. It is the
		' only key of the AdvertisingContract relationship, where it is paired with a target
		' property named ContractId, not AdvertisingContractId.
		Dim objAdvertisingContractId As New LongValuePropertyInfo
		With objAdvertisingContractId
			.Name = "AdvertisingContractId"
			.ColumnName = "ADV_CONTRACT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertising Contract Id"
			.Description = "This value property displays the advertsing contract ID."
			.IsValueType = True
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objAdvertisingContractId)
#End Region

#Region " AdvertisingAgencyMasterCustomerId Property Definition "
		' Unlike the bill and ship master ids, this one takes its MaxLength from runtime
		' parameters and adds left padding with '0' and an empty prefix. It uses
		' CapitalizationRuleEnum.AllCaps. No relationship at the end pairs it with a customer
		' list.
		Dim objAdvertisingAgencyMasterCustomerId As New StringValuePropertyInfo
		With objAdvertisingAgencyMasterCustomerId
			.Name = "AdvertisingAgencyMasterCustomerId"
			.ColumnName = "ADV_AGENCY_MAST_CUST_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertising Agency Master Customer Id"
			.Description = "This value property displays the agency's master customer ID."
			.IsValueType = True
			' CustomerIDLength is read once, when InitializeSchema runs, and copied into
			' MaxLength. A later change to that parameter does not reach this schema unless it is
			' built again.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.AllCaps
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objAdvertisingAgencyMasterCustomerId)
#End Region

#Region " AdvertisingAgencySubCustomerId Property Definition "
		' AdvertisingAgencySubCustomerId allows -999 to 999, which is 1999 distinct values. Bill
		' and ship sub-customer ids start at 0.
		Dim objAdvertisingAgencySubCustomerId As New IntegerValuePropertyInfo
		With objAdvertisingAgencySubCustomerId
			.Name = "AdvertisingAgencySubCustomerId"
			.ColumnName = "ADV_AGENCY_SUB_CUST_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertising Agency Sub Customer Id"
			.Description = "This value property displays the ageny's subcustomer ID."
			.IsValueType = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objAdvertisingAgencySubCustomerId)
#End Region

#Region " RateStructure Property Definition "
		' Rate structure code under ORD with Type RATE_STRUCTURE.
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
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
		End With
		objSchema.Add(objRateStructure)
#End Region

#Region " CurrencyCode Property Definition "
		' CurrencyCode is the only CodePropertyInfo here whose Type is not AppCode. It is also the
		' only one with no Subsystem or Type parameters.
		Dim objCurrencyCode As New CodePropertyInfo
		With objCurrencyCode
			.Name = "CurrencyCode"
			.ColumnName = "CURRENCY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(CurrencyCode)
			.Caption = "Currency Code"
			.Description = "This code property displays the Currency Code code."
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCurrencyCode)
#End Region

#Region " KeyCode Property Definition "
		' KeyCode allows 12 characters with no capitalization rule and TypeRef varchar. ListCode,
		' MarketCode and CouponCode allow 24, Uppercase, CODE_CODE. KeyCode is the third key of
		' KeyCodeInfo.
		Dim objKeyCode As New StringValuePropertyInfo
		With objKeyCode
			.Name = "KeyCode"
			.ColumnName = "KEY_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Key"
			.Description = "Key"
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objKeyCode)
#End Region

#Region " ListCode Property Definition "
		' ListCode is the third key of ListCodeInfo, after the two organization ids.
		Dim objListCode As New StringValuePropertyInfo
		With objListCode
			.Name = "ListCode"
			.ColumnName = "LIST_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "List Code"
			.Description = "This value property displays the list code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objListCode)
#End Region

#Region " MarketCode Property Definition "
		' MarketCode is the third key of MarketCodeInfo, after the two organization ids.
		Dim objMarketCode As New StringValuePropertyInfo
		With objMarketCode
			.Name = "MarketCode"
			.ColumnName = "MARKET_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Market Code"
			.Description = "This value property displays the market code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objMarketCode)
#End Region

#Region " CouponCode Property Definition "
		' CouponCode matches ListCode and MarketCode in length, rule and TypeRef, but no
		' relationship uses it.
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

#Region " POSWarehouseId Property Definition "
		' POS warehouse id as a plain string with no length or TypeRef set.
		Dim objPOSWarehouseId As New StringValuePropertyInfo
		With objPOSWarehouseId
			.Name = "POSWarehouseId"
			.ColumnName = "POS_WAREHOUSE_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS Warehouse ID"
			.Description = "This value property displays the pos warehouse id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPOSWarehouseId)
#End Region

#Region " AdvertisingRateCardYearCode Property Definition "
		' The only code property whose Subsystem is ADV. Its caption is abbreviated compared with
		' its description.
		Dim objAdvertisingRateCardYearCode As New CodePropertyInfo
		With objAdvertisingRateCardYearCode
			.Name = "AdvertisingRateCardYearCode"
			.ColumnName = "ADV_RATE_CARD_YEAR_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Rate Card Yr"
			.Description = "This code property displays the Advertising Rate Card Year Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
			.Parameters.Add(New CodeParameter("Type", "RATE_CARD_YEAR", False))
		End With
		objSchema.Add(objAdvertisingRateCardYearCode)
#End Region

#Region " FundraisingGiveEmployerCreditFlag Property Definition "
		' Boolean with a False default. No relationship or other property in this schema refers to
		' it.
		Dim objFundraisingGiveEmployerCreditFlag As New BooleanValuePropertyInfo
		With objFundraisingGiveEmployerCreditFlag
			.Name = "FundraisingGiveEmployerCreditFlag"
			.ColumnName = "FUNDRAISING_GIVE_EMPLOYER_CREDIT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Fundraising Give Employer Credit Flag"
			.Description = "This value property displays the fundraising give employer credit flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFundraisingGiveEmployerCreditFlag)
#End Region

#Region " ShipSalesTerritory Property Definition "
		' ShipSalesTerritory and BillSalesTerritory are plain strings with no MaxLength, TypeRef
		' or capitalization rule.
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

#Region " BillSalesTerritory Property Definition "
		Dim objBillSalesTerritory As New StringValuePropertyInfo
		With objBillSalesTerritory
			.Name = "BillSalesTerritory"
			.ColumnName = "BILL_SALES_TERRITORY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Sales Territory"
			.Description = "This value property displays the bill sales territory."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBillSalesTerritory)
#End Region

#Region " PosCounty Property Definition "
		' PosCounty shares MaxLength 40, CapitalizationRuleEnum.SmartCase and TypeRef ADDRESS_CITY
		' with PosCity below.
		Dim objPosCounty As New StringValuePropertyInfo
		With objPosCounty
			.Name = "PosCounty"
			.ColumnName = "POS_COUNTY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS County"
			.Description = "This value property displays the point-of-sale county"
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.SmartCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_CITY"
		End With
		objSchema.Add(objPosCounty)
#End Region

#Region " PosCity Property Definition "
		Dim objPosCity As New StringValuePropertyInfo
		With objPosCity
			.Name = "PosCity"
			.ColumnName = "POS_CITY"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "POS City"
			.Description = "This value property displays the point-of-sale city."
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.SmartCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_CITY"
		End With
		objSchema.Add(objPosCity)
#End Region

#Region " QualifiedForFreeShipping Property Definition "
		' QualifiedForFreeShipping, FreeShippingID, FreeShippingQualificationType and
		' ManualFreeShippingFlag are four separate free-shipping columns. The schema sets no
		' dependency among them.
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

#Region " FreeShippingID Property Definition "
		Dim objFreeShippingID As New StringValuePropertyInfo
		With objFreeShippingID
			.Name = "FreeShippingID"
			.ColumnName = "FREE_SHIPPING_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Free Shipping ID"
			.Description = "This value property displays the free shipping id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFreeShippingID)
#End Region

#Region " FreeShippingQualificationType Property Definition "
		' Free shipping qualification type, under ORD with a Type value matching the column name.
		Dim objFreeShippingQualificationType As New CodePropertyInfo
		With objFreeShippingQualificationType
			.Name = "FreeShippingQualificationType"
			.ColumnName = "FREE_SHIPPING_QUALIFICATION_TYPE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Free Shipping Qualification Type"
			.Description = "This code property displays the Free Shipping Qualification Type code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
			.Parameters.Add(New CodeParameter("Type", "FREE_SHIPPING_QUALIFICATION_TYPE", False))
		End With
		objSchema.Add(objFreeShippingQualificationType)
#End Region

#Region " ManualFreeShippingFlag Property Definition "
		Dim objManualFreeShippingFlag As New BooleanValuePropertyInfo
		With objManualFreeShippingFlag
			.Name = "ManualFreeShippingFlag"
			.ColumnName = "MANUAL_FREE_SHIPPING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Manual Free Shipping Flag"
			.Description = "This value property displays the manual free shipping flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objManualFreeShippingFlag)
#End Region

#Region " EmployerMasterCustomerId Property Definition "
		' Visual Basic identifiers are case-insensitive, so CapitalizationRuleEnum.UpperCase here
		' names the same member as Uppercase elsewhere. Length comes from the same runtime
		' parameter as the agency id, with left '0' padding. With EmployerSubCustomerId it keys
		' EmployerCustomer.
		Dim objEmployerMasterCustomerId As New StringValuePropertyInfo
		With objEmployerMasterCustomerId
			.Name = "EmployerMasterCustomerId"
			.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Employer Master Customer Id"
			.Description = "This value property displays the primary employer's master customer id"
			.IsValueType = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objEmployerMasterCustomerId)
#End Region

#Region " EmployerSubCustomerId Property Definition "
		' Only MaxValue 999 is set, so the lower bound stays at IntegerValuePropertyInfo's
		' starting MinValue rather than the 0 or -999 used on the other sub-customer ids.
		Dim objEmployerSubCustomerId As New IntegerValuePropertyInfo
		With objEmployerSubCustomerId
			.Name = "EmployerSubCustomerId"
			.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Employer Sub Customer Id"
			.Description = "This value property displays the primary employer's sub customer id"
			.IsValueType = True
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objEmployerSubCustomerId)
#End Region

#Region " Details List Property Definition "
		' List properties follow two shapes. In the one-to-many ones, Type and
		' TargetCollectionInterface are the same collection interface and MaxOccurs is 0. In the
		' one-to-one ones, Type is the item interface, the target is its collection, and MaxOccurs
		' is 1. MinOccurs is 0 in every case.
		Dim lstDetails As New ListPropertyInfo
		With lstDetails
			.Name = "Details"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Details"
			.Description = "This list property displays the details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' In each RelationshipPair the first string names a property added earlier in this
			' schema and the second names a property on the target. These strings are not checked
			' by the compiler. Renaming OrderNumber above would need this pair and the seven other
			' OrderNumber pairs changed too.
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDetails)
#End Region

#Region " BillToCustomer List Property Definition "
		' BillToCustomer matches a customer on two columns, BillMasterCustomerId to
		' MasterCustomerId and BillSubCustomerId to SubCustomerId. Both pairs are needed, because
		' the master id alone may match several sub-customers.
		Dim lstBillToCustomer As New ListPropertyInfo
		With lstBillToCustomer
			.Name = "BillToCustomer"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Bill To Customer"
			.Description = "This list property displays the bill to customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBillToCustomer)
#End Region

#Region " ShipToCustomer List Property Definition "
		' ShipToCustomer uses the same item and collection interfaces as BillToCustomer. Only its
		' key columns distinguish the ship-to customer from the bill-to customer.
		Dim lstShipToCustomer As New ListPropertyInfo
		With lstShipToCustomer
			.Name = "ShipToCustomer"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship To Customer"
			.Description = "This list property displays the ship to customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipToCustomer)
#End Region

#Region " AdvertisingContract List Property Definition "
		' Single-column key, where the target's property name (ContractId) differs from the
		' source's (AdvertisingContractId).
		Dim lstAdvertisingContract As New ListPropertyInfo
		With lstAdvertisingContract
			.Name = "AdvertisingContract"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Contract"
			.Description = "This list property displays the advertising contract."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("AdvertisingContractId", "ContractId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingContract)
#End Region

#Region " Transactions List Property Definition "
		' One-to-many on OrderNumber, with the same interface for Type and target.
		Dim lstTransactions As New ListPropertyInfo
		With lstTransactions
			.Name = "Transactions"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transactions"
			.Description = "This list property displays the transactions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTransactions)
#End Region

#Region " ReceiptInfo List Property Definition "
		' Receipt info is another one-to-many list keyed on OrderNumber.
		Dim lstReceiptInfo As New ListPropertyInfo
		With lstReceiptInfo
			.Name = "ReceiptInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderReceiptInfoViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Receipt Info"
			.Description = "This list property displays the receipt info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderReceiptInfoViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstReceiptInfo)
#End Region

#Region " MarketCodeInfo List Property Definition "
		' Three-part key added in the order OrganizationId, OrganizationUnitId, MarketCode.
		' KeyCodeInfo and ListCodeInfo below repeat the first two pairs and change only the third.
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

#Region " KeyCodeInfo List Property Definition "
		' Same organization pairs as MarketCodeInfo, with KeyCode as the third.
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

#Region " ListCodeInfo List Property Definition "
		' Same organization pairs as MarketCodeInfo, with ListCode as the third.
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

#Region " ShipAddressInfo List Property Definition "
		' ShipAddressInfo matches on ShipAddressId alone. ShipAddressDetailInfo below reaches the
		' same CustomerAddressId plus customer ids and address type.
		Dim lstShipAddressInfo As New ListPropertyInfo
		With lstShipAddressInfo
			.Name = "ShipAddressInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship Address Info"
			.Description = "This list property displays the ship address info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ShipAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipAddressInfo)
#End Region

#Region " BillAddressInfo List Property Definition "
		' Single-key counterpart of ShipAddressInfo for the billing address, using BillAddressId.
		Dim lstBillAddressInfo As New ListPropertyInfo
		With lstBillAddressInfo
			.Name = "BillAddressInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Bill Address Info"
			.Description = "This list property displays the bill address info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("BillAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBillAddressInfo)
#End Region

#Region " ShipAddressDetailInfo List Property Definition "
		' Four-part key: ship master and sub customer ids, ShipAddressId, then the code-typed
		' ShipAddressTypeCode paired with AddressTypeCode on the target.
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

#Region " BillAddressDetailInfo List Property Definition "
		' Billing mirror of ShipAddressDetailInfo, built from the four Bill-prefixed columns in
		' the same order.
		Dim lstBillAddressDetailInfo As New ListPropertyInfo
		With lstBillAddressDetailInfo
			.Name = "BillAddressDetailInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Bill Address Detail Info"
			.Description = "This list property displays the bill address detail info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("BillAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("BillAddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBillAddressDetailInfo)
#End Region

#Region " OrderDistributionSummaryInfo List Property Definition "
		' One-to-many on OrderNumber, with the same interface for Type and target.
		Dim lstOrderDistributionSummaryInfo As New ListPropertyInfo
		With lstOrderDistributionSummaryInfo
			.Name = "OrderDistributionSummaryInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDistributionSummaryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Distribution Summary Info"
			.Description = "This list property displays the order distribution summary info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDistributionSummaryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDistributionSummaryInfo)
#End Region

#Region " OrderInvoiceSummaryInfo List Property Definition "
		' Invoice summary list, one-to-many on OrderNumber.
		Dim lstOrderInvoiceSummaryInfo As New ListPropertyInfo
		With lstOrderInvoiceSummaryInfo
			.Name = "OrderInvoiceSummaryInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Invoice Summary Info"
			.Description = "This list property displays the order invoice summary info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderInvoiceSummaryInfo)
#End Region

#Region " OrderLinesWithBillShipInfo List Property Definition "
		' Order lines with bill and ship info, one-to-many on OrderNumber.
		Dim lstOrderLinesWithBillShipInfo As New ListPropertyInfo
		With lstOrderLinesWithBillShipInfo
			.Name = "OrderLinesWithBillShipInfo"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailInfoViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Lines With Bill Ship Info"
			.Description = "This list property displays the order lines with bill ship info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailInfoViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderLinesWithBillShipInfo)
#End Region

#Region " PaymentSchedules List Property Definition "
		' Payment schedules, one-to-many on OrderNumber.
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
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPaymentSchedules)
#End Region

#Region " TransactionDetails List Property Definition "
		' Transaction details, one-to-many on OrderNumber.
		Dim lstTransactionDetails As New ListPropertyInfo
		With lstTransactionDetails
			.Name = "TransactionDetails"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactionDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transaction Details"
			.Description = "This list property displays the transaction details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactionDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTransactionDetails)
#End Region

#Region " EmployerCustomer List Property Definition "
		' EmployerCustomer uses the same customer interfaces as BillToCustomer and ShipToCustomer,
		' keyed on the employer master and sub ids.
		Dim lstEmployerCustomer As New ListPropertyInfo
		With lstEmployerCustomer
			.Name = "EmployerCustomer"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Employer Customer"
			.Description = "This list property displays the employer customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("EmployerMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("EmployerSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEmployerCustomer)
#End Region

		' The schema is registered only after every Add above has run. An exception in any earlier
		' block leaves Me.Schemas without this schema.
		Me.Schemas.Add(objSchema)
	End Sub

End Class

End Namespace
