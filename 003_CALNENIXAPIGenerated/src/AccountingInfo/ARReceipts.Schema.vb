' Defines the metadata for accounts-receivable receipts. It builds one schema that maps receipt
' properties to FAR_RECEIPT columns, sets their types, lengths, ranges, capitalization, padding
' and read-only rules, and declares links to customers, batches, receipt types, order lines and
' card records. This partial part of ARReceipts supplies only the InitializeSchema override. That
' method reads _ListInterface for the schema name, so the field must be set before it runs. The
' customer ID length is not fixed in the code but is read from a runtime parameter each time the
' schema is built.
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
Partial Public Class ARReceipts
    Inherits BusinessObjectCollection

#Region " Initialize Schema "

    ''' <summary>
    ''' Builds the one schema for receipts held in FAR_RECEIPT, in three parts: stored columns, then
    ''' list links to related records, then properties with no ColumnName. Each property is added as
    ''' soon as it is configured, but the schema only reaches Schemas in the last statement. If
    ''' anything throws partway, for example CInt on the customer ID length, nothing is registered
    ''' at all rather than a partial schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' The schema object stays local to this method while it fills. Each Schema.Add below puts
        ' one definition into it, and it becomes visible only through the final Schemas.Add.
        Dim Schema As ISchema
        Schema = New Schema
        ' The name comes from the list interface's full name. If _ListInterface were Nothing, this
        ' access would throw before any property was built.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "AR Receipt"
        ' Every property below that sets ColumnName maps to a column of this table. The transient
        ' properties near the end set none.
        Schema.TableName = "FAR_RECEIPT"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' Each property follows the same pattern: create a typed PropertyInfo, configure it inside
        ' With, then add it. The PropertyInfo class chosen (Long, Integer, Decimal, Date, Boolean,
        ' String, Code, Object, List) matches the .Type set inside its block.
        Dim vReceiptNumber As New LongValuePropertyInfo
        With vReceiptNumber
            .Name = "ReceiptNumber"
            .ColumnName = "RECEIPT_NO"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Number"
            .Description = "This value property displays the receipt number."
            ' IsValueType is True on every value and code property in this schema. Only the
            ' ListPropertyInfo links set it False.
            .IsValueType = True
            ' IsNumberGeneratedUpfront marks the number as assigned ahead of saving. The
            ' ParentChild lists below (CreditCardLevel2Info, Transactions, PayorChangeHistory)
            ' copy ReceiptNumber into their own rows through BothStrongPrimaryKey, so they need
            ' the value to exist when they are built.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            ' Locked on update because the number is the key and is copied into every child and
            ' value-sharing link keyed on ReceiptNumber. Changing it after insert would leave
            ' those rows pointing at a number no receipt holds.
            .IsReadOnly.OnUpdate = True
            ' ReceiptNumber is the only property given a KeyPosition, so it alone identifies a
            ' row. OrganizationId, Batch and the many other fields loaded at Priority06_Key are
            ' not part of the key.
            .KeyPosition = 1
            ' Most stored columns load at Priority06_Key, including many that are not keys. Six
            ' load at Priority04_Dates: the two receipt dates, the three references and Comments.
            ' Six load at Priority02_Normal: Application, the four audit fields and
            ' OriginalReceiptNumber. A few stored fields, such as the billing descriptions and tax
            ' totals, set no priority.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' With MinValue 0, a generated number of 1,000,000,000,000 (thirteen digits) falls
            ' outside the declared range, while 999,999,999,999 is the largest number accepted.
            .MinValue = 0L
            ' Twelve nines, 999,999,999,999, caps the number at twelve digits, well inside Int64.
            ' ConcurrencyId declares the same range.
            .MaxValue = 999999999999L
            ' Protected access, as on every property this method declares.
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "NUMERIC_ID"
            ' Advanced search is enabled on ten properties: the receipt number, both customer ID
            ' pairs, receipt date, base amount, check reference, card reference and receipt
            ' status. All other properties leave it unset.
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vReceiptNumber)

        Dim vOrganizationId As New StringValuePropertyInfo
        With vOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            ' Required, so each of the organization-scoped links (receipt type, batch detail,
            ' requirement answers) and the receipt type lookup has a declared organization value.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Eight characters, the same limit and TypeRef ORG as OrganizationUnitId.
            .MaxLength = 8
            ' Forced to upper case, so "main" and "MAIN" are held the same. The ReceiptTypeCode
            ' lookup and the ReceiptTypeInfo, BatchDetailInfo and CreditCardReqAnswers links all
            ' match on this value.
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "ORG"
        End With
        Schema.Add(vOrganizationId)

        Dim vOrganizationUnitId As New StringValuePropertyInfo
        With vOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            ' Required, like OrganizationId, so both halves of each organization-and-unit match
            ' have a declared value.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .MaxLength = 8
            ' Same eight-character, upper-case rule as OrganizationId. The two always appear
            ' together in the lookups and links below.
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "ORG"
        End With
        Schema.Add(vOrganizationUnitId)

        Dim vBatch As New StringValuePropertyInfo
        With vBatch
            .Name = "Batch"
            .ColumnName = "BATCH"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Batch"
            .Description = "This value property displays the batch ID."
            .IsValueType = True
            ' Required, so the BatchInfo link, which matches on Batch alone, has a declared value
            ' on every receipt.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Ten characters, upper case, TypeRef BATCH_ID. CCBatch has the same shape. BatchInfo
            ' matches on Batch alone, while BatchDetailInfo matches on it as one of five parts.
            .MaxLength = 10
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "BATCH_ID"
        End With
        Schema.Add(vBatch)

        Dim vCurrencyCode As New StringValuePropertyInfo
        With vCurrencyCode
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Currency"
            .Description = "This value property displays the currency code."
            .IsValueType = True
            ' Required, and the only currency field with a column. The transient XferTo and
            ' XferFrom currency codes further down carry no length limit and no link to it.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Unlike OrganizationId, Batch and Application, no Capitalization rule is set on the
            ' currency code. BatchDetailInfo matches on it as one of its five parts.
            .MaxLength = 6
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "CURRENCY"
        End With
        Schema.Add(vCurrencyCode)

        Dim vApplication As New StringValuePropertyInfo
        With vApplication
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            ' Twelve characters, upper case. Required, but loaded at Priority02_Normal rather than
            ' with the Priority06_Key group.
            .MaxLength = 12
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            ' No code list or relationship is attached to the application, so the schema checks
            ' only its length and case.
            .TypeRef = "APPLICATION_CODE"
        End With
        Schema.Add(vApplication)

        Dim vMasterCustomerId As New StringValuePropertyInfo
        With vMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Payor ID"
            .Description = "This value property displays the master customer ID."
            .IsValueType = True
            ' Required together with SubCustomerId. The two form the payer's two-part customer key
            ' used by PayorCustomer.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' The length is read from the runtime parameter CustomerIDLength each time this method
            ' runs, not fixed here. CInt throws if that value cannot be converted to Integer, and
            ' because Schemas.Add comes last, no receipt schema is then registered.
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            ' Padding is on the left with the character below. With CustomerIDLength set to 8, an
            ' entered "1234" is held as "00001234". A differently padded ID would not match the
            ' same customer in the PayorCustomer link.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Protected
            ' TypeRef CUSTOMER_ID is shared with BillMasterCustomerId. Keep the two definitions
            ' alike so both IDs are stored in the same format.
            .TypeRef = "CUSTOMER_ID"
            ' Both customer ID strings are searchable, and so are both sub IDs.
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vMasterCustomerId)

        Dim vSubCustomerId As New IntegerValuePropertyInfo
        With vSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            ' Int32 sub ID. Worked example: 5 passes, 1000 is above the declared MaxValue of 999,
            ' and -1 is below MinValue 0.
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Defaults to 0 and is limited to 0–999, three digits. PayorCustomer matches it
            ' together with MasterCustomerId, so both parts must agree with a customer record.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vSubCustomerId)

        Dim vBillMasterCustomerId As New StringValuePropertyInfo
        With vBillMasterCustomerId
            .Name = "BillMasterCustomerId"
            .ColumnName = "BILL_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            ' The caption presents this field as the bill-to ID, while MasterCustomerId is
            ' captioned as the payor ID. BillToCustomer matches this field to the customer's
            ' MasterCustomerId.
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to master customer ID."
            .IsValueType = True
            ' Required, so a receipt declares a bill-to customer as well as a payer, even when
            ' both name the same customer.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Same length source, upper-casing and left zero padding as MasterCustomerId. A payer
            ' and a bill-to that are the same customer therefore produce the same string: at
            ' length 8, "42" becomes "00000042" in both fields.
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vBillMasterCustomerId)

        Dim vBillSubCustomerId As New IntegerValuePropertyInfo
        With vBillSubCustomerId
            .Name = "BillSubCustomerId"
            .ColumnName = "BILL_SUB_CUSTOMER_ID"
            ' Typed Int32 like SubCustomerId, so both sub IDs have the same shape as the customer
            ' SubCustomerId they are paired with.
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Same default of 0 and 0–999 range as SubCustomerId. BillToCustomer pairs it with
            ' BillMasterCustomerId.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vBillSubCustomerId)

        Dim vReceiptDate As New DateValuePropertyInfo
        With vReceiptDate
            .Name = "ReceiptDate"
            .ColumnName = "RECEIPT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Date"
            .Description = "This value property displays the receipt date."
            .IsValueType = True
            ' Required along with RECEIPT_STATUS_DATE and XRATE_DATE. Of the dates, only
            ' ReceiptDate is offered for advanced search.
            .IsRequired = True
            ' Loaded at Priority04_Dates with the status date. XrateDate, though also a date, is
            ' loaded with the key group.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vReceiptDate)

        Dim vReceiptStatusDate As New DateValuePropertyInfo
        With vReceiptStatusDate
            .Name = "ReceiptStatusDate"
            .ColumnName = "RECEIPT_STATUS_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Status Date"
            .Description = "This value property displays the receipt status date."
            .IsValueType = True
            ' Required with no default declared, so a new receipt must be given a status date as
            ' well as a receipt date.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vReceiptStatusDate)

        Dim vPostedFlag As New BooleanValuePropertyInfo
        With vPostedFlag
            .Name = "PostedFlag"
            .ColumnName = "POSTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Posted"
            .Description = "This value property displays whether the receipt has been posted."
            .IsValueType = True
            ' Loaded with the key group even though it is only a flag.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' A new receipt starts with PostedFlag False until something sets it.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Protected
            ' TypeRef YES_NO is shared by the three stored flags: PostedFlag, CCManualAuthFlag and
            ' CreditCardFlag.
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vPostedFlag)

        Dim vBaseAmount As New DecimalValuePropertyInfo
        With vBaseAmount
            .Name = "BaseAmount"
            .ColumnName = "BASE_AMOUNT"
            ' Decimal rather than Double, so amounts such as 0.10 are held exactly, without binary
            ' rounding.
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Base Amount"
            .Description = "This value property displays the base amount."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Thirteen whole digits and two decimals, fifteen digits in all. Every signed AMOUNT
            ' field on the receipt uses this same pair of limits.
            .MinValue = -9999999999999.99D
            ' Together with MinValue, this makes the range symmetric around zero. BaseAmount is
            ' required and has no DefaultValue, so a new receipt must be given one.
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vBaseAmount)

        Dim vActualAmount As New DecimalValuePropertyInfo
        With vActualAmount
            .Name = "ActualAmount"
            .ColumnName = "ACTUAL_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            ' Captioned as the receipt amount. With BaseAmount it forms the first of three
            ' base-and-actual pairs; the deferred and deposit amounts are the other two.
            .Caption = "Receipt Amount"
            .Description = "This value property displays the actual amount."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' The receipt amount shares the signed range of BaseAmount, down to
            ' -9,999,999,999,999.99, so a negative ActualAmount is inside its declared range just
            ' as the same negative base amount is inside its own.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            ' Not offered for advanced search, unlike BaseAmount.
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vActualAmount)

        Dim vXrate As New DecimalValuePropertyInfo
        With vXrate
            .Name = "Xrate"
            .ColumnName = "XRATE"
            ' Decimal, so the rate keeps its fractional digits exactly.
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "X-Rate"
            .Description = "This value property displays the exchange rate."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Declared range is -1,000,000,000 to 1,000,000,000. The rate is required, and so is
            ' XrateDate, so every stored receipt carries both the rate and the date it was taken
            ' for.
            .MinValue = -1000000000D
            .MaxValue = 1000000000D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "EXCHANGE_RATE"
        End With
        Schema.Add(vXrate)

        Dim vXrateDate As New DateValuePropertyInfo
        With vXrateDate
            .Name = "XrateDate"
            .ColumnName = "XRATE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "X-Rate Date"
            .Description = "This value property displays the exchange date."
            .IsValueType = True
            .IsRequired = True
            ' Loaded with the key group, unlike ReceiptDate and ReceiptStatusDate, which load at
            ' Priority04_Dates.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vXrateDate)

        Dim vReceiptReference As New StringValuePropertyInfo
        With vReceiptReference
            .Name = "ReceiptReference"
            .ColumnName = "RECEIPT_REFERENCE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Reference Number"
            .Description = "This value property displays the receipt's reference number."
            ' Not marked required, so the schema lets a receipt carry no reference at all. The
            ' same holds for the PO and check references.
            .IsValueType = True
            ' References load at Priority04_Dates, together with the two receipt dates and
            ' Comments.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            ' Thirty characters. PaypalTransactionId uses TypeRef RECEIPT_REFERENCE with this same
            ' 30-character limit.
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vReceiptReference)

        Dim vPOReference As New StringValuePropertyInfo
        With vPOReference
            .Name = "POReference"
            .ColumnName = "PO_REFERENCE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "PO Number"
            .Description = "This value property displays the PO number."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            ' PO and check references are limited to 20 characters each, less than
            ' ReceiptReference.
            .MaxLength = 20
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vPOReference)

        Dim vCheckReference As New StringValuePropertyInfo
        With vCheckReference
            .Name = "CheckReference"
            .ColumnName = "CHECK_REFERENCE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Check Number"
            .Description = "This value property displays the check reference."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            .MaxLength = 20
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
            ' Of the three reference fields, only the check reference is offered for advanced
            ' search.
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vCheckReference)

        Dim vCCReference As New StringValuePropertyInfo
        With vCCReference
            .Name = "CCReference"
            .ColumnName = "CC_REFERENCE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Card Number"
            .Description = "This value property displays the credit card reference number."
            .IsValueType = True
            ' Read-only on insert as well as update, as are CCManualAuthFlag and
            ' PartialCCAccountNumber. The other card fields are locked only on update. No
            ' MaxLength is set; the CREDIT_CARD_NUMBER TypeRef is the only size hint, shared with
            ' PartialCCAccountNumber.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            ' Loaded with the key group like the other card fields, even though the schema
            ' declares it read-only on both insert and update.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "CREDIT_CARD_NUMBER"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(vCCReference)

        Dim vCCExpirationDate As New DateValuePropertyInfo
        With vCCExpirationDate
            .Name = "CCExpirationDate"
            .ColumnName = "CC_EXPIRATION_DATE"
            ' Typed DateTime rather than Date. In Visual Basic both names refer to the same
            ' System.DateTime type, so the expiration date has the same type as ReceiptDate.
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Expiration"
            .Description = "This value property displays the credit card's expiration date."
            .IsValueType = True
            ' Locked on update only: the card details from here through CCTransactionId can be set
            ' when the receipt is first saved but not changed afterwards.
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vCCExpirationDate)

        Dim vCCName As New StringValuePropertyInfo
        With vCCName
            .Name = "CCName"
            .ColumnName = "CC_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Name"
            .Description = "This value property displays the credit card owner's name."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Eighty characters for the name and for the first address line. The city allows 40
            ' and the postal code 15.
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "FULL_NAME"
        End With
        Schema.Add(vCCName)

        Dim vCCAddress1 As New StringValuePropertyInfo
        With vCCAddress1
            .Name = "CCAddress1"
            .ColumnName = "CC_ADDRESS_1"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "CC Address"
            .Description = "This value property displays the credit card owner's street address."
            ' Locked on update like the other card owner details. No Capitalization rule is set on
            ' the street address, whereas the city, state and country each have one.
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "ADDRESS_LINE"
        End With
        Schema.Add(vCCAddress1)

        Dim vCCCity As New StringValuePropertyInfo
        With vCCCity
            .Name = "CCCity"
            .ColumnName = "CC_CITY"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "City"
            .Description = "This value property displays the credit card owner's city of residence."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .MaxLength = 40
            ' City uses Proper capitalization, while CCState and CCCountryCode are forced to upper
            ' case.
            .Capitalization = CapitalizationRuleEnum.Proper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "ADDRESS_CITY"
        End With
        Schema.Add(vCCCity)

        Dim vCCState As New StringValuePropertyInfo
        With vCCState
            .Name = "CCState"
            .ColumnName = "CC_STATE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "State"
            .Description = "This value property displays the credit card owner's state of residence."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Six characters, upper case, TypeRef STATE_CODE.
            .MaxLength = 6
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "STATE_CODE"
        End With
        Schema.Add(vCCState)

        Dim vCCPostalCode As New StringValuePropertyInfo
        With vCCPostalCode
            .Name = "CCPostalCode"
            .ColumnName = "CC_POSTAL_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Postal Code"
            .Description = "This value property displays the credit card owner's postal code."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Fifteen characters with no Capitalization rule declared, unlike the state and
            ' country codes beside it.
            .MaxLength = 15
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "POSTAL_CODE"
        End With
        Schema.Add(vCCPostalCode)

        Dim vCCCountryCode As New StringValuePropertyInfo
        With vCCCountryCode
            .Name = "CCCountryCode"
            .ColumnName = "CC_COUNTRY_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "CC Country"
            .Description = "This value property displays the credit card owner's country code."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Five characters, upper case, TypeRef COUNTRY_CODE.
            .MaxLength = 5
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "COUNTRY_CODE"
        End With
        Schema.Add(vCCCountryCode)

        Dim vCCAuthorization As New StringValuePropertyInfo
        With vCCAuthorization
            .Name = "CCAuthorization"
            .ColumnName = "CC_AUTHORIZATION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Authorization"
            .Description = "This value property displays the credit card authorization number."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Twenty characters, the same limit as POReference and CheckReference.
            .MaxLength = 20
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCAuthorization)

        Dim vCCManualAuthFlag As New BooleanValuePropertyInfo
        With vCCManualAuthFlag
            .Name = "CCManualAuthFlag"
            .ColumnName = "CC_MANUAL_AUTH_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Manual Auth"
            .Description = "This value property allows for the setting of the Manuall Authorization flag."
            .IsValueType = True
            ' Declared read-only on both insert and update, with a default of False.
            ' CCManualAuthorizationCode further down is a transient string with no such
            ' restriction and no column.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vCCManualAuthFlag)

        Dim vCCRejectReason As New StringValuePropertyInfo
        With vCCRejectReason
            .Name = "CCRejectReason"
            .ColumnName = "CC_REJECT_REASON"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Reject Reason"
            .Description = "This value property displays the reason for the rejection of a credit card."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Forty characters, the same as CCCity.
            .MaxLength = 40
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCRejectReason)

        Dim vCCBatch As New StringValuePropertyInfo
        With vCCBatch
            .Name = "CCBatch"
            .ColumnName = "CC_BATCH"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Batch"
            .Description = "This value property displays the batch associated with the credit card."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Ten characters and upper case, matching the receipt's own Batch field. Unlike Batch,
            ' no relationship uses this field.
            .MaxLength = 10
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "BATCH_ID"
        End With
        Schema.Add(vCCBatch)

        Dim vCCIssuerNumber As New IntegerValuePropertyInfo
        With vCCIssuerNumber
            .Name = "CCIssuerNumber"
            .ColumnName = "CC_ISSUER_NO"
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Issuer Number"
            .Description = "This value property displays the credit card issuer number."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            ' Worked example: issuer number 7 passes, and 100 falls above the declared MaxValue of
            ' 99.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Issuer number limited to 0–99, two digits.
            .MinValue = 0
            .MaxValue = 99
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "numeric"
        End With
        Schema.Add(vCCIssuerNumber)

        Dim vCCStartDate As New DateValuePropertyInfo
        With vCCStartDate
            .Name = "CCStartDate"
            .ColumnName = "CC_START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Begin Date"
            .Description = "This value property displays the credit card start date."
            .IsValueType = True
            ' Locked on update like the expiration date. The schema declares no ordering between
            ' the start date and the expiration date.
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vCCStartDate)

        Dim vCCSettlementNumber As New StringValuePropertyInfo
        With vCCSettlementNumber
            .Name = "CCSettlementNumber"
            .ColumnName = "CC_SETTLEMENT_NO"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Settlement Number"
            .Description = "This value property displays the settlement number."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Twelve characters, the same limit as CCTransactionId.
            .MaxLength = 12
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCSettlementNumber)

        Dim vCCTransactionId As New StringValuePropertyInfo
        With vCCTransactionId
            .Name = "CCTransactionId"
            .ColumnName = "CC_TXN_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Txn Number"
            .Description = "This value property displays the credit card transaction ID."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .MaxLength = 12
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCTransactionId)

        Dim vComments As New StringValuePropertyInfo
        With vComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "The value property displays any comments."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority04_Dates
            ' Up to 2000 characters, the largest limit on the receipt.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Protected
            ' TypeRef COMMENTS_LONG is used only here among the receipt properties.
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(vComments)

        Dim vAddedBy As New StringValuePropertyInfo
        With vAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' Only the adding user is required. AddedOn, ChangedBy and ChangedOn carry no
            ' IsRequired. Both user fields are upper case and limited to 20 characters.
            .IsRequired = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With
        Schema.Add(vAddedBy)

        Dim vAddedOn As New DateValuePropertyInfo
        With vAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            ' No IsReadOnly rule is declared on the audit fields, unlike the card details, which
            ' are locked on update.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vAddedOn)

        Dim vChangedBy As New StringValuePropertyInfo
        With vChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ForceUpper
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With
        Schema.Add(vChangedBy)

        Dim vChangedOn As New DateValuePropertyInfo
        With vChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vChangedOn)

        Dim vConcurrencyId As New LongValuePropertyInfo
        With vConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' Loaded with the key group, as ReceiptNumber is. The two are the only stored Int64
            ' fields with a declared range.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .MinValue = 0L
            ' Same 0 to 999,999,999,999 range as ReceiptNumber. Not required and not read-only in
            ' this schema.
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(vConcurrencyId)

        Dim vDeferredCCAuthExpDate As New DateValuePropertyInfo
        With vDeferredCCAuthExpDate
            .Name = "DeferredCCAuthExpDate"
            .ColumnName = "DEFERRED_CC_AUTH_EXP_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Deferred Auth Exp"
            .Description = "This value property displays the authorization expiration date for a deferred credit card."
            .IsValueType = True
            ' Not required and with no default, so a receipt may carry no deferred authorization
            ' expiry.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vDeferredCCAuthExpDate)

        Dim vCreditCardFlag As New BooleanValuePropertyInfo
        With vCreditCardFlag
            .Name = "CreditCardFlag"
            .ColumnName = "CREDIT_CARD_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Credit Card"
            .Description = "This value property allows for the setting of the Credit Card flag."
            .IsValueType = True
            ' Loaded with the key group along with the card fields.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Stored flag, default False. The transient IsCreditCardReceipt further down is a
            ' separate property with no column and no default.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vCreditCardFlag)

        Dim vBaseDeferredAmount As New DecimalValuePropertyInfo
        With vBaseDeferredAmount
            .Name = "BaseDeferredAmount"
            .ColumnName = "BASE_DEFERRED_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Base Deferred"
            .Description = "This value property displays the base deferred amount."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Deferred and deposit amounts default to 0 and are not required. BaseAmount and
            ' ActualAmount have no default and are required.
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vBaseDeferredAmount)

        Dim vActualDeferredAmount As New DecimalValuePropertyInfo
        With vActualDeferredAmount
            ' Paired with BaseDeferredAmount in the same way ActualAmount is paired with
            ' BaseAmount: same signed range, but with a default of 0 instead of required.
            .Name = "ActualDeferredAmount"
            .ColumnName = "ACTUAL_DEFERRED_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Deferred"
            .Description = "This value property displays the actual deferred amount."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vActualDeferredAmount)

        Dim vBaseDepositAmount As New DecimalValuePropertyInfo
        With vBaseDepositAmount
            ' The deposit pair follows the same pattern as the deferred pair: not required,
            ' default 0, signed AMOUNT range.
            .Name = "BaseDepositAmount"
            .ColumnName = "BASE_DEPOSIT_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Base Deposit"
            .Description = "This value property displays the base deposit amount."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vBaseDepositAmount)

        Dim vActualDepositAmount As New DecimalValuePropertyInfo
        With vActualDepositAmount
            .Name = "ActualDepositAmount"
            .ColumnName = "ACTUAL_DEPOSIT_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Deposit"
            .Description = "This value property displays the actual deposit amount."
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vActualDepositAmount)

        Dim vPartialCCAccountNumber As New StringValuePropertyInfo
        With vPartialCCAccountNumber
            .Name = "PartialCCAccountNumber"
            .ColumnName = "PARTIAL_CC_ACCT_NO"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Partial CC Account Number"
            .Description = "This value property displays a partial credit card number."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            ' Loaded with the key group. Like CCReference, it declares no MaxLength.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        Schema.Add(vPartialCCAccountNumber)

        Dim vBankAccountNumber As New StringValuePropertyInfo
        With vBankAccountNumber
            .Name = "BankAccountNumber"
            .ColumnName = "BANK_ACCOUNT_NUMBER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Account Number"
            .Description = "This value property displays the bank account number for electronic checks"
            .IsValueType = True
            ' Bank details are not locked on update, unlike the card details above.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Seventeen characters for the account number and nineteen for the routing number,
            ' both typed varchar.
            .MaxLength = 17
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vBankAccountNumber)

        Dim vBankRoutingNumber As New StringValuePropertyInfo
        With vBankRoutingNumber
            .Name = "BankRoutingNumber"
            .ColumnName = "BANK_ROUTING_NUMBER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Routing Number"
            .Description = "This value property displays the bank routing number for electronic checks"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            ' Worked example: a twenty-character routing value exceeds the limit of 19.
            .MaxLength = 19
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vBankRoutingNumber)

        Dim vOriginalReceiptNumber As New LongValuePropertyInfo
        With vOriginalReceiptNumber
            .Name = "OriginalReceiptNumber"
            .ColumnName = "ORIGINAL_RECEIPT_NO"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Original Receipt Number"
            .Description = "This value property displays the original receipt number."
            .IsValueType = True
            ' Shares TypeRef NUMERIC_ID with ReceiptNumber, but declares no range and no
            ' relationship. Nothing in this schema ties it to an existing receipt.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority02_Normal
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(vOriginalReceiptNumber)

        Dim vCCBillingDescription As New StringValuePropertyInfo
        With vCCBillingDescription
            .Name = "CCBillingDescription"
            .ColumnName = "CREDIT_CARD_BILLING_DESCR"
            .Type = GetType(System.String)
            ' The billing description fields are the only stored strings here besides
            ' PaypalTransactionId that set no DatabaseFillPriority.
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Billing Description"
            .Description = "This value property displays the credit card billing description"
            .IsValueType = True
            ' The four billing description fields set no DatabaseFillPriority. Their limits are
            ' 25, 13, 13 and 35 characters.
            .MaxLength = 25
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCBillingDescription)

        Dim vCCPhoneBillingDescription As New StringValuePropertyInfo
        With vCCPhoneBillingDescription
            .Name = "CCPhoneBillingDescription"
            .ColumnName = "CREDIT_CARD_PHONE_BILLING_DESCR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Phone"
            .Description = "This value property displays phone for credit card billing description"
            .IsValueType = True
            .MaxLength = 13
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCPhoneBillingDescription)

        Dim vCCURLBillingDescription As New StringValuePropertyInfo
        With vCCURLBillingDescription
            .Name = "CCURLBillingDescription"
            .ColumnName = "CREDIT_CARD_URL_BILLING_DESCR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "URL"
            .Description = "This value property displays url for credit card billing description"
            .IsValueType = True
            .MaxLength = 13
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCURLBillingDescription)

        Dim vCCCityBillingDescription As New StringValuePropertyInfo
        With vCCCityBillingDescription
            .Name = "CCCityBillingDescription"
            .ColumnName = "CREDIT_CARD_CITY_BILLING_DESCR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "City"
            .Description = "This value property displays the city for credit card billing description"
            .IsValueType = True
            .MaxLength = 35
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "varchar"
        End With
        Schema.Add(vCCCityBillingDescription)

        Dim vTotalDepositTax As New DecimalValuePropertyInfo
        With vTotalDepositTax
            .Name = "TotalDepositTax"
            .ColumnName = "TOTAL_DEPOSIT_TAX"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Total Deposit Tax"
            .Description = "This value property displays the total Deposit tax on the receipt"
            ' The tax totals sit beside the deposit and deferred amounts but declare no default of
            ' 0, so the schema leaves them unset on a new receipt.
            .IsValueType = True
            ' The two tax totals set no DatabaseFillPriority, no default and no IsRequired, but
            ' keep the signed AMOUNT range.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vTotalDepositTax)

        Dim vTotalDeferredTax As New DecimalValuePropertyInfo
        With vTotalDeferredTax
            .Name = "TotalDeferredTax"
            .ColumnName = "TOTAL_DEFERRED_TAX"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Total Deferred Tax"
            .Description = "This value property displays the total Deferred tax on the receipt"
            .IsValueType = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(vTotalDeferredTax)

        Dim vPaypalTransactionId As New StringValuePropertyInfo
        With vPaypalTransactionId
            ' A stored transaction ID. PaypalPayorId and PaypalToken further down have no column.
            .Name = "PaypalTransactionId"
            .ColumnName = "PAYPAL_TRANSACTION_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Paypal Transaction Id"
            .Description = "This value property displays the paypal transaction id."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "RECEIPT_REFERENCE"
        End With
        Schema.Add(vPaypalTransactionId)

        ' Not required and with no fill priority.
        Dim vAuthorizationRecyclingEndDate As New DateValuePropertyInfo
        With vAuthorizationRecyclingEndDate
            .Name = "AuthorizationRecyclingEndDate"
            .ColumnName = "AUTHORIZATION_RECYCLING_END_DATE"
            .Type = GetType(Date)
            ' Typed Date and declared locked neither on insert nor on update.
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Authorization Recycling End Date"
            .Description = "This value shows the latest possible date that Vantiv will attempt to recycle a failed authorization."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            .TypeRef = "datetime"
        End With
        Schema.Add(vAuthorizationRecyclingEndDate)

        Dim vReceiptTypeCode As New CodePropertyInfo
        With vReceiptTypeCode
            .Name = "ReceiptTypeCode"
            .ColumnName = "RECEIPT_TYPE_CODE"
            ' For code properties, ColumnName names the stored code column, and .Type below names
            ' the list that supplies valid codes.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            ' Required, and its choices come from ReceiptTypeList filtered by the organization
            ' parameters added below.
            .Type = GetType(ReceiptTypeList)
            .Caption = "Receipt Type"
            .Description = "This code property displays the Receipt Type code."
            ' Loaded with the key group. ReceiptTypeInfo and BatchDetailInfo both match on this
            ' code.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .IsRequired = True
            .AccessModifier = AccessModifiers.Protected
            ' Both lookup parameters name columns of this table and pass True. The status and
            ' check-type lookups below pass fixed text with False instead. Renaming ORG_ID or
            ' ORG_UNIT_ID means updating these strings too, or the receipt type lookup loses its
            ' organization and unit values.
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        Schema.Add(vReceiptTypeCode)

        Dim vReceiptStatusCode As New CodePropertyInfo
        With vReceiptStatusCode
            .Name = "ReceiptStatusCode"
            .ColumnName = "RECEIPT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            ' AppCode supplies both this list and CheckTypeCode. The Type parameter selects which
            ' code type applies.
            .Type = GetType(AppCode)
            .Caption = "Receipt Status"
            .Description = "This code property displays the Receipt Status code."
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Priority06_Key
            .IsRequired = True
            ' The only code property offered for advanced search.
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.Protected
            ' Status codes come from the shared AppCode list under subsystem FAR and type
            ' RECEIPT_STATUS, both fixed strings. Unlike the receipt type, the list does not vary
            ' with the receipt's own organization fields.
            .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
            .Parameters.Add(New CodeParameter("Type", "RECEIPT_STATUS", False))
        End With
        Schema.Add(vReceiptStatusCode)

        Dim vCheckTypeCode As New CodePropertyInfo
        With vCheckTypeCode
            .Name = "CheckTypeCode"
            .ColumnName = "CHECK_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            ' Same AppCode list type as ReceiptStatusCode, told apart only by the Type parameter
            ' value below.
            .Type = GetType(AppCode)
            .Caption = "Check Type"
            .Description = ""
            .AccessModifier = AccessModifiers.Protected
            ' Same subsystem as the status code, with type CHECK_TYPE. Not required and with no
            ' fill priority, so a receipt may have no check type.
            .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
            .Parameters.Add(New CodeParameter("Type", "CHECK_TYPE", False))
        End With
        Schema.Add(vCheckTypeCode)

        Dim vCreditCardLevel2Info As New ListPropertyInfo
        With vCreditCardLevel2Info
            .Name = "CreditCardLevel2Info"
            .Type = GetType(ICreditCardLevel2Info)
            .PropertyType = PropertyTypeEnum.ListProperty
            ' An empty caption, as on the other child lists (Transactions), unlike the captioned
            ' lookup links.
            .Caption = ""
            .Description = "This list property displays the credit card level 2 information."
            ' IsValueType False marks the list links and sets them apart from every value, object
            ' and code property in this method.
            .IsValueType = False
            ' Links with MaxOccurs 1 give an item interface as .Type and its list interface as the
            ' target. The four with MaxOccurs 0 (Transactions, ReceiptOrderlineInfo,
            ' CreditCardReqAnswers, PayorChangeHistory) give the list interface for both.
            .Relationship.TargetCollectionInterface = GetType(ICreditCardLevel2InfoList)
            ' MinOccurs is 0 on every link in this schema, so none declares that a related record
            ' must exist.
            .Relationship.MinOccurs = 0
            ' At most one level 2 record per receipt. The single-record lookups (bill-to, payer,
            ' batch, receipt type, batch detail) also use MaxOccurs 1.
            .Relationship.MaxOccurs = 1
            ' Links the child through ReceiptNumber, which is generated before saving and locked
            ' on update.
            .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vCreditCardLevel2Info)

        Dim vTransactions As New ListPropertyInfo
        With vTransactions
            .Name = "Transactions"
            .Type = GetType(IARTransactions)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the transactions associated with the receipt."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IARTransactions)
            .Relationship.MinOccurs = 0
            ' MaxOccurs is 0 here, as on ReceiptOrderlineInfo, CreditCardReqAnswers and
            ' PayorChangeHistory. It is 1 on the links that resolve to a single record.
            .Relationship.MaxOccurs = 0
            ' Each transaction row is found by the receipt's ReceiptNumber, the same single-field
            ' match used by the level 2 child and the payor history child.
            .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' ParentChild is used for the lists that hang off this receipt and are keyed by its
            ' number: level 2 card info, transactions and payor change history. The customer,
            ' batch, order line, receipt type, batch detail and requirement answer links use
            ' ValueSharing_UseCollectionStrongPrimaryKey instead.
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vTransactions)

        '' Begin Relationship Property Definitions

        Dim vBillToCustomer As New ListPropertyInfo
        ' Bill-to and payer are separate links to the same ICustomers list. BillToCustomer uses
        ' the BILL_ fields, while PayorCustomer uses MasterCustomerId and SubCustomerId.
        With vBillToCustomer
            .Name = "BillToCustomer"
            ' The item type is ICustomer, the same as PayorCustomer, so the bill-to customer and
            ' the payer are records of one kind.
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Customer"
            .Description = "This list propety displays the bill-to customer ID."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            ' Optional, so a receipt whose bill-to IDs match no customer still fits this link's
            ' declared bounds.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' In each RelationshipPair the first name is a property of this receipt and the second
            ' a property of the target. Here the receipt's BillMasterCustomerId is matched to the
            ' customer's MasterCustomerId, and the next line does the same for the sub ID.
            .Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Value sharing, not ParentChild, so the customer is located by the paired values
            ' rather than held as a child of the receipt.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vBillToCustomer)

        Dim vPayorCustomer As New ListPropertyInfo
        With vPayorCustomer
            .Name = "PayorCustomer"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Payor"
            .Description = "This list property displays the Payor Customer's information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Payer lookup through the receipt's MasterCustomerId and SubCustomerId. These are
            ' also the fields padded and range-checked above.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Same value-sharing type as BillToCustomer, so both customer links resolve against
            ' the ICustomers collection.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPayorCustomer)

        Dim vBatchInfo As New ListPropertyInfo
        With vBatchInfo
            .Name = "BatchInfo"
            .Type = GetType(IARBatch)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Batch Info"
            .Description = "This list property displays the batch information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IARBatches)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Batch alone identifies the batch record here. The broader batch detail match is
            ' BatchDetailInfo further down.
            .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Value sharing by Batch only. The organization fields play no part in this match,
            ' unlike BatchDetailInfo.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vBatchInfo)

        Dim vReceiptOrderlineInfo As New ListPropertyInfo
        With vReceiptOrderlineInfo
            .Name = "ReceiptOrderlineInfo"
            .Type = GetType(IAROrderlineSummaryViewList)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Receipt Order Line Info"
            .Description = "This list property displays the order line information for the receipt."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAROrderlineSummaryViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Order line summaries are matched by receipt number only, through value sharing
            ' rather than as children of the receipt.
            .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Same ReceiptNumber pairing as the ParentChild lists, but declared as value sharing.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptOrderlineInfo)

        ' Matches the same organization and unit as the ReceiptTypeCode lookup parameters, plus
        ' the code itself. The type record found here therefore belongs to the same organization
        ' and unit that produced the code choices.
        Dim vReceiptTypeInfo As New ListPropertyInfo
        With vReceiptTypeInfo
            .Name = "ReceiptTypeInfo"
            .Type = GetType(IARReceiptType)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Receipt Type Info"
            .Description = "This list property displays the receipt type information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IARReceiptTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' The code's third pair completes the match. Organization and unit alone could fit
            ' many receipt types.
            .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptTypeInfo)

        ' Matches on five receipt fields at once: organization, unit, batch, receipt type and
        ' currency. All five are declared required on the receipt, so every part of this link has
        ' a declared value. Adding a part here also means the target list must carry a property of
        ' the paired name.
        Dim vBatchDetailInfo As New ListPropertyInfo
        With vBatchDetailInfo
            .Name = "BatchDetailInfo"
            .Type = GetType(IARBatchDetail)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Batch Detail Info"
            .Description = "This list property displays the batch detail information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IARBatchDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Value sharing over all five pairs. Changing any one of the five receipt fields
            ' changes which batch detail record matches.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vBatchDetailInfo)

        ' Three-part match: organization, unit and receipt number. This is the only link that
        ' pairs the organization fields with ReceiptNumber.
        Dim vCreditCardReqAnswers As New ListPropertyInfo
        With vCreditCardReqAnswers
            .Name = "CreditCardReqAnswers"
            .Type = GetType(ICreditCardReqAnswers)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Credit Card Req Answers"
            .Description = "This list property displays the credit card requirement answers."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICreditCardReqAnswers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.BothStrongPrimaryKey))
            .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' Value sharing, unlike the ParentChild lists that also match on ReceiptNumber.
            .Relationship.RelationshipType = RelationshipTypeEnum.ValueSharing_UseCollectionStrongPrimaryKey
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vCreditCardReqAnswers)

        Dim vPayorChangeHistory As New ListPropertyInfo
        With vPayorChangeHistory
            .Name = "PayorChangeHistory"
            .Type = GetType(IOrderPayorAudits)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Payor Change History"
            .Description = "This list property displays the history of payor change"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IOrderPayorAudits)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Payor change history rows are children of the receipt, keyed by its number.
            .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.BothStrongPrimaryKey))
            ' The third ParentChild list, after CreditCardLevel2Info and Transactions.
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPayorChangeHistory)

        '' End of Relationship Property Definitions

        Dim vOrderBalanceAmount As New DecimalValuePropertyInfo
        ' From here on no property sets a ColumnName, so none has a column in FAR_RECEIPT. The
        ' descriptions call them transient, and they appear in the schema only as named, typed
        ' values on the receipt.
        With vOrderBalanceAmount
            ' Decimal with no range or default, unlike the stored amounts with their signed AMOUNT
            ' range.
            .Name = "OrderBalanceAmount"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Balance"
            .Description = "This transient property displays the order balance amount."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vOrderBalanceAmount)

        ' Like OrderBalanceAmount, it has no range, default or column. Nothing in this schema
        ' computes it from the stored amounts.
        Dim vUnappliedAmount As New DecimalValuePropertyInfo
        With vUnappliedAmount
            .Name = "UnappliedAmount"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Unapplied"
            .Description = "This transient  property displays the unapplied amount."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vUnappliedAmount)

        Dim vCurrencyCodeList As New ObjectValuePropertyInfo
        With vCurrencyCodeList
            .Name = "CurrencyCodeList"
            ' Holds an ICodeList rather than a single value. The other code-list properties
            ' (receipt types, transfer modes, order, receipt and line numbers, personal
            ' identifiers, check types) use the same type.
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List Of Currency Codes"
            .Description = "This transient property displays the currency code list."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vCurrencyCodeList)

        Dim vReceiptTypeCodeList As New ObjectValuePropertyInfo
        With vReceiptTypeCodeList
            ' A transient list of receipt types, separate from the ReceiptTypeCode lookup whose
            ' choices are filtered by organization and unit parameters.
            .Name = "ReceiptTypeCodeList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Type Code List"
            .Description = "This transient property displays the Receipt Type code list."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptTypeCodeList)

        ' start of BO Designer defined values
        Dim vIsCreditCardReceipt As New BooleanValuePropertyInfo
        ' Transient and with no default, separate from the stored CreditCardFlag. The two can
        ' disagree unless something keeps them in step.
        With vIsCreditCardReceipt
            .Name = "IsCreditCardReceipt"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "IsCreditCardReceipt"
            .Description = "This transient property is TRUE if the receipt is a credit card receipt."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vIsCreditCardReceipt)

        Dim vReceiptDetails As New ObjectValuePropertyInfo
        With vReceiptDetails
            .Name = "ReceiptDetails"
            ' Typed IReceiptDetails as an object value rather than a ListPropertyInfo, so it takes
            ' part in no relationship and carries no key pairing to the receipt.
            .Type = GetType(IReceiptDetails)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ReceiptDetails"
            .Description = "This transient property displays the receipt details."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptDetails)

        ' End of BO Designer defined transient Value Properties


        Dim vIsReceiptEditable As New BooleanValuePropertyInfo
        With vIsReceiptEditable
            .Name = "IsReceiptEditable"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Receipt Editable"
            .Description = "This transient property is TRUE if the receipt is able to be edited."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' Defaults to False, so a receipt reads as not editable until the value is set.
            .DefaultValue = False
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vIsReceiptEditable)


        Dim vReceiptReversals As New ObjectValuePropertyInfo
        With vReceiptReversals
            .Name = "ReceiptReversals"
            ' Same object-value pattern as ReceiptDetails: no relationship and no paired key.
            .Type = GetType(IReceiptReversals)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Reversals"
            .Description = "This transient property displays the receipt reversals."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptReversals)

        Dim vIsReversible As New BooleanValuePropertyInfo
        With vIsReversible
            .Name = "IsReversible"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Receipt Reversible"
            .Description = "This transient property is TRUE if the receipt has been reversed."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' Defaults to False, as do IsChargeBack, IsPreSettled and IsRefundProcessed.
            .DefaultValue = False
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vIsReversible)

        Dim vIsChargeBack As New BooleanValuePropertyInfo
        With vIsChargeBack
            .Name = "IsChargeBack"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Charge Back"
            .Description = "This transiient property indicates if the receipt is a charge-back receipt."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' Defaults to False, separate from the transient ReceiptChargedbackFlag, which
            ' declares no default.
            .DefaultValue = False
            ' End of product designer defined Transient Property
        End With
        Schema.Add(vIsChargeBack)

        Dim vIsPreSettled As New BooleanValuePropertyInfo
        With vIsPreSettled
            .Name = "IsPreSettled"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Pre-Settled"
            .Description = "This transient property indicates if the receipt is a pre-settled Credit Card Receipt."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' A new receipt reads as not pre-settled until this value is set.
            .DefaultValue = False
            ' End of Product designer defined transient property
        End With
        Schema.Add(vIsPreSettled)

        Dim vIsRefundProcessed As New BooleanValuePropertyInfo
        With vIsRefundProcessed
            .Name = "IsRefundProcessed"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Refund Processed"
            .Description = "This transient property indicates if the receipt has been processed for Refund."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' A new receipt reads as not refunded until this value is set.
            .DefaultValue = False
            ' End of Product designer defined transient property
        End With
        Schema.Add(vIsRefundProcessed)

        ' Defining transient value properties required in receipt transfer application

        Dim vXferFromSalesAmt As New DecimalValuePropertyInfo
        ' The transfer fields from here use an Xfer prefix. Those marked From describe the source
        ' order and receipt, and those marked To describe the target order. None has a column, a
        ' range or a default.
        With vXferFromSalesAmt
            ' The from-side amounts are sales, this receipt's collected amount, other receipts'
            ' collected amount, order balance, available, transfer and balance after transfer. No
            ' arithmetic between them is declared in the schema.
            .Name = "XferFromSalesAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sales Amount"
            .Description = "This transient property displays the sales amount of the order being transferred from. It is used in Receipt Transfer application."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromSalesAmt)

        Dim vXferFromThisReceiptAmt As New DecimalValuePropertyInfo
        With vXferFromThisReceiptAmt
            .Name = "XferFromThisReceiptAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "This Receipt - Collected Amount"
            .Description = "This transient property displays the amount paid by the receipt being transferred from. It is used in Receipt Transfer application."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromThisReceiptAmt)

        Dim vXferFromOtherReceiptsAmt As New DecimalValuePropertyInfo
        With vXferFromOtherReceiptsAmt
            .Name = "XferFromOtherReceiptsAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Other Receipts - Collected Amount"
            ' Holds the amount from receipts other than this one, kept apart from
            ' XferFromThisReceiptAmt so the two parts of the collected total stay separate.
            .Description = "This transient property displays the amount paid by receipts other than the one being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromOtherReceiptsAmt)

        Dim vXferFromOrderBalanceAmt As New DecimalValuePropertyInfo
        With vXferFromOrderBalanceAmt
            .Name = "XferFromOrderBalanceAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Balance"
            .Description = "This transient property displays the order-balance amount of the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromOrderBalanceAmt)

        ' Decimal with no declared range. The schema accepts any amount available for transfer,
        ' including a negative one.
        Dim vXferFromAvailForTransferAmt As New DecimalValuePropertyInfo
        With vXferFromAvailForTransferAmt
            .Name = "XferFromAvailForTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Collected Receipt Amount Available for Transfer"
            .Description = "This transient property displays the available-for-transfer amount of the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromAvailForTransferAmt)

        ' Decimal with no declared range. No rule here ties the transfer amount to
        ' XferFromAvailForTransferAmt.
        Dim vXferFromTransferAmt As New DecimalValuePropertyInfo
        With vXferFromTransferAmt
            .Name = "XferFromTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Collected Receipt Transfer Amount"
            .Description = "This transient property displays the transfer amount of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromTransferAmt)

        ' A value of its own. The schema does not derive it from the order balance and the
        ' transfer amount.
        Dim vXferFromBalanceAfterXferAmt As New DecimalValuePropertyInfo
        With vXferFromBalanceAfterXferAmt
            .Name = "XferFromBalanceAfterXferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Balance After Transfer"
            .Description = "This transient property displays the balance-after-transfer amount of the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromBalanceAfterXferAmt)

        Dim vXferTransferModeList As New ObjectValuePropertyInfo
        With vXferTransferModeList
            .Name = "XferTransferModeList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List of Transfer Modes"
            .Description = "This transient property displays a list of all the transfer modes."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferTransferModeList)

        ' Lists the order numbers of the receipt being transferred from, while XferOrderNumberFrom
        ' below holds one chosen order number as a String.
        Dim vXferOrderNumberList As New ObjectValuePropertyInfo
        With vXferOrderNumberList
            .Name = "XferOrderNumberList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List of Order Numbers"
            .Description = "This transient property displays a list of all order numbers associated with the receipt being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderNumberList)

        Dim vXferReceiptNumberList As New ObjectValuePropertyInfo
        With vXferReceiptNumberList
            .Name = "XferReceiptNumberList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List of Receipt Numbers"
            .Description = "This transient property displays a list of all receipt numbers associated with the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferReceiptNumberList)

        Dim vXferOrderLineNumberFromList As New ObjectValuePropertyInfo
        With vXferOrderLineNumberFromList
            .Name = "XferOrderLineNumberFromList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List of From Order Line Numbers"
            .Description = "This transient property displays all order line numbers of the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderLineNumberFromList)

        Dim vXferOrderLineNumberToList As New ObjectValuePropertyInfo
        With vXferOrderLineNumberToList
            .Name = "XferOrderLineNumberToList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "List of To Order Line Numbers"
            .Description = "This transient property displays a list of all order line numbers of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderLineNumberToList)

        Dim vXferToSalesAmt As New DecimalValuePropertyInfo
        With vXferToSalesAmt
            ' The to-side amounts mirror the from-side ones for the target order: sales, collected
            ' receipt amount, order balance, transfer and balance after transfer.
            .Name = "XferToSalesAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sales Amount"
            .Description = "This transient property displays the sales amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToSalesAmt)

        Dim vXferToReceiptAmt As New DecimalValuePropertyInfo
        With vXferToReceiptAmt
            .Name = "XferToReceiptAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Collected Receipt Amount"
            .Description = "This transient property displays the receipt amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToReceiptAmt)

        Dim vXferToOrderBalanceAmt As New DecimalValuePropertyInfo
        With vXferToOrderBalanceAmt
            .Name = "XferToOrderBalanceAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Balance"
            .Description = "This transient property displays the order balance amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToOrderBalanceAmt)

        Dim vXferToTransferAmt As New DecimalValuePropertyInfo
        With vXferToTransferAmt
            .Name = "XferToTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Collected Receipt Transfer Amount"
            .Description = "This transient property displays the transfer amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToTransferAmt)

        Dim vXferToBalanceAfterTransferAmt As New DecimalValuePropertyInfo
        With vXferToBalanceAfterTransferAmt
            .Name = "XferToBalanceAfterTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Balance After Transfer"
            .Description = "This transient property displays the balance amount after transfer of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToBalanceAfterTransferAmt)

        Dim vXferOrderNumberFrom As New StringValuePropertyInfo
        With vXferOrderNumberFrom
            .Name = "XferOrderNumberFrom"
            ' A String with no MaxLength and no Capitalization rule.
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Number"
            .Description = "This transient property displays the order number of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderNumberFrom)

        ' Line numbers are Int32 and order numbers String, the same pair of types held in
        ' OrderNumberAndLinesForAutoRenew.
        Dim vXferOrderLineNumberFrom As New IntegerValuePropertyInfo
        With vXferOrderLineNumberFrom
            .Name = "XferOrderLineNumberFrom"
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Line Number"
            .Description = "This transient property displays the order linenumber of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderLineNumberFrom)

        Dim vXferOrderNumberTo As New StringValuePropertyInfo
        With vXferOrderNumberTo
            .Name = "XferOrderNumberTo"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Number To"
            .Description = "This transient property displays the order number of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderNumberTo)

        Dim vXferOrderLineNumberTo As New IntegerValuePropertyInfo
        With vXferOrderLineNumberTo
            .Name = "XferOrderLineNumberTo"
            ' Int32 like XferOrderLineNumberFrom, with no range declared.
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Line Number "
            .Description = "This transient property displays the order linenumber of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferOrderLineNumberTo)

        Dim vXferPopulateFromOrder As New BooleanValuePropertyInfo
        With vXferPopulateFromOrder
            ' One of two transient flags recording whether the from and to order objects have been
            ' populated. Neither declares a default.
            .Name = "XferPopulateFromOrder"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Populate From Order"
            .Description = "This flag indicates if the order object for the order being transferred from is populated. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferPopulateFromOrder)

        Dim vXferPopulateToOrder As New BooleanValuePropertyInfo
        With vXferPopulateToOrder
            .Name = "XferPopulateToOrder"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Populate To Order"
            .Description = "This flag indicates if the order object for the order being transferred to is populated."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferPopulateToOrder)

        Dim vXferTransferMode As New StringValuePropertyInfo
        With vXferTransferMode
            .Name = "XferTransferMode"
            ' A single String mode. The schema declares no link between it and
            ' XferTransferModeList.
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Transfer Mode"
            .Description = "This transient property displays the transfer mode being used in a receipt transfer application."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferTransferMode)

        Dim vXferFromShipToName As New StringValuePropertyInfo
        With vXferFromShipToName
            ' The names and product descriptions of both orders are plain strings, with no length
            ' or case rule.
            .Name = "XferFromShipToName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Name"
            .Description = "This transient property displays the ship-to name of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromShipToName)

        Dim vXferFromBillToName As New StringValuePropertyInfo
        With vXferFromBillToName
            .Name = "XferFromBillToName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Bill Name"
            .Description = "This transient property displays the bill-to nameof the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromBillToName)

        Dim vXferFromProductDesc As New StringValuePropertyInfo
        With vXferFromProductDesc
            .Name = "XferFromProductDesc"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "From Product Description"
            .Description = "This transient property displays the product description of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromProductDesc)

        Dim vXferToProductDesc As New StringValuePropertyInfo
        With vXferToProductDesc
            .Name = "XferToProductDesc"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "To Product Description"
            .Description = "This transient property displays  the product description of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToProductDesc)

        Dim vXferToBillToName As New StringValuePropertyInfo
        With vXferToBillToName
            .Name = "XferToBillToName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Bill Name"
            .Description = "This transient property displays the bill-to name of the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToBillToName)

        Dim vXferToShipToName As New StringValuePropertyInfo
        With vXferToShipToName
            .Name = "XferToShipToName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Name"
            .Description = "This transient property displays  the ship-to name of the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToShipToName)

        ' Unlike the stored BillMasterCustomerId, this ID has no MaxLength, padding or
        ' Capitalization rule.
        Dim vXferToBillMasterCustomerId As New StringValuePropertyInfo
        With vXferToBillMasterCustomerId
            .Name = "XferToBillMasterCustomerId"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Bill Master Customer Id   "
            .Description = "This transient property displays the bill-to master customer ID for the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToBillMasterCustomerId)

        ' Unlike the stored SubCustomerId, this sub ID has no 0–999 range and no default.
        Dim vXferToBillSubCustomerId As New IntegerValuePropertyInfo
        With vXferToBillSubCustomerId
            .Name = "XferToBillSubCustomerId"
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Bill Sub Customer Id "
            .Description = "This transient property displays the bill-to subcustomer ID for the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToBillSubCustomerId)

        Dim vXferToShipMasterCustomerId As New StringValuePropertyInfo
        With vXferToShipMasterCustomerId
            ' Ship-to IDs follow the bill-to transfer IDs: a free String master ID and an Int32
            ' sub ID, with no range, padding or link to ICustomers.
            .Name = "XferToShipMasterCustomerId"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Master Customer Id "
            .Description = "This transient property displays the ship-to master customer ID for the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToShipMasterCustomerId)

        Dim vXferToShipSubCustomerId As New IntegerValuePropertyInfo
        With vXferToShipSubCustomerId
            .Name = "XferToShipSubCustomerId"
            .Type = GetType(Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Sub Customer Id "
            .Description = "This transient property displays the ship-to subcustomer ID for the order being transferred to."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToShipSubCustomerId)

        Dim vPaymentAmount As New DecimalValuePropertyInfo
        With vPaymentAmount
            ' Decimal with no range, separate from the stored ActualAmount and BaseAmount.
            .Name = "PaymentAmount"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Payment"
            .Description = "This transient property displays the payment amount."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vPaymentAmount)

        ' No ColumnName, so the decrypted card number has no column in FAR_RECEIPT. Only
        ' CCReference and PartialCCAccountNumber map card-number columns.
        Dim vCCReferenceDecrypted As New StringValuePropertyInfo
        With vCCReferenceDecrypted
            .Name = "CCReferenceDecrypted"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Credit Card Number"
            .Description = "This transient property displays the decrypted credit card reference number."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vCCReferenceDecrypted)

        ' Like the decrypted card number, the security number is declared without a ColumnName and
        ' without a MaxLength.
        Dim vCvv2Number As New StringValuePropertyInfo
        With vCvv2Number
            .Name = "Cvv2Number"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Security Number"
            .Description = "This transient property displays the credit card's security number."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vCvv2Number)

        Dim vCCManualAuthorizationCode As New StringValuePropertyInfo
        With vCCManualAuthorizationCode
            ' A String with no length limit, whereas the stored CCAuthorization field is limited
            ' to 20 characters.
            .Name = "CCManualAuthorizationCode"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Manual Authorization Code"
            .Description = "This transient property displays the credit card's manual authorization code."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vCCManualAuthorizationCode)

        ' Transient, with no range, so the schema places no bound on the amount that will not be
        ' collected.
        Dim vXferToDeferredAmountNotCollected As New DecimalValuePropertyInfo
        With vXferToDeferredAmountNotCollected
            .Name = "XferToDeferredAmountNotCollected"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Deferred Receipt Amount That Won't be Collected"
            .Description = "This transient property displays the  amount after transfer that would not be collected. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToDeferredAmountNotCollected)

        Dim vIsReceiptAlreadyTransferred As New BooleanValuePropertyInfo
        With vIsReceiptAlreadyTransferred
            .Name = "IsReceiptAlreadyTransferred"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Receipt Transferrable"
            .Description = "This transient property determines that Receipt can be transferred or not. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vIsReceiptAlreadyTransferred)

        Dim vIPAddress As New StringValuePropertyInfo
        With vIPAddress
            .Name = "IPAddress"
            ' A plain String with no format or length rule declared.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "IP Address"
            .Description = "This transient property displays the IP address for credit card receipts."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vIPAddress)

        Dim vPayorHasCreditCardOfRecord As New BooleanValuePropertyInfo
        With vPayorHasCreditCardOfRecord
            ' The first of two card-of-record flags. Neither declares a default.
            .Name = "PayorHasCreditCardOfRecord"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Retrieve Credit Card of Record"
            .Description = "This transient property iandicates if the payor has a credit card of record."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPayorHasCreditCardOfRecord)

        Dim vPayorCanMakeThisCreditCardOfRecord As New BooleanValuePropertyInfo
        With vPayorCanMakeThisCreditCardOfRecord
            .Name = "PayorCanMakeThisCreditCardOfRecord"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Make this Credit Card of Record"
            .Description = "This transient property indicates if the payor can make this credit card of record."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPayorCanMakeThisCreditCardOfRecord)

        ' The identity fields from here to BirthDate have no column, no length limit and no
        ' Capitalization rule. Any string passes this schema for them.
        Dim vFederalTaxId As New StringValuePropertyInfo
        With vFederalTaxId
            .Name = "FederalTaxId"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Federal Tax Id"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vFederalTaxId)

        Dim vDriversLicenseNumber As New StringValuePropertyInfo
        With vDriversLicenseNumber
            .Name = "DriversLicenseNumber"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Drivers License"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vDriversLicenseNumber)

        Dim vDriversLicenseStateCode As New StringValuePropertyInfo
        With vDriversLicenseStateCode
            .Name = "DriversLicenseStateCode"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "State Issued"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vDriversLicenseStateCode)

        ' Typed DateTime with no range, unlike the stored date fields that are required. BirthDate
        ' may be left unset.
        Dim vBirthDate As New DateValuePropertyInfo
        With vBirthDate
            .Name = "BirthDate"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Date of Birth"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vBirthDate)

        Dim vIsEcheckReceipt As New BooleanValuePropertyInfo
        With vIsEcheckReceipt
            ' A transient flag beside the stored BankAccountNumber and BankRoutingNumber. No rule
            ' in this schema ties the three together.
            .Name = "IsEcheckReceipt"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Echeck Receipt"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vIsEcheckReceipt)

        ' Target order's currency and rate. They sit alongside the receipt's own CurrencyCode and
        ' Xrate but have no link to them in the schema.
        Dim vXferToOrderCurrencyCode As New StringValuePropertyInfo
        With vXferToOrderCurrencyCode
            .Name = "XferToOrderCurrencyCode"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer to Order Currency Code"
            .Description = "This transient property displays the transfer currency code of the transfer target order. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferToOrderCurrencyCode)

        Dim vXferToOrderXrate As New DecimalValuePropertyInfo
        With vXferToOrderXrate
            .Name = "XferToOrderXrate"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer to Order Xrate"
            .Description = "This transient property displays the transfer exchange rate of the target order. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferToOrderXrate)

        Dim vXferToOrderXrateDate As New DateValuePropertyInfo
        With vXferToOrderXrateDate
            ' Typed DateTime and not required, unlike the stored XrateDate.
            .Name = "XferToOrderXrateDate"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer to Order Xrate Date"
            .Description = "This transient property displays the transfer exchange rate date of the transfer to order. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferToOrderXrateDate)

        Dim vXferFromOrderXrateDate As New DateValuePropertyInfo
        With vXferFromOrderXrateDate
            .Name = "XferFromOrderXrateDate"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer FromOrderXrate Date"
            .Description = "This transient property displays the transfer exchange rate date of the order being transferred. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferFromOrderXrateDate)

        ' Rate of the source order, typed Decimal without the ±1,000,000,000 range declared on the
        ' stored Xrate.
        Dim vXferFromOrderXrate As New DecimalValuePropertyInfo
        With vXferFromOrderXrate
            .Name = "XferFromOrderXrate"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer From Order Xrate"
            .Description = "This transient property displays the transfer exchange rate of the order being transferred. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferFromOrderXrate)

        Dim vXferFromOrderCurrencyCode As New StringValuePropertyInfo
        With vXferFromOrderCurrencyCode
            .Name = "XferFromOrderCurrencyCode"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Xfer From Order Currency Code"
            .Description = "This transient property displays the transfer currency code of the order being transferred. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferFromOrderCurrencyCode)

        ' Transfer amount expressed in the receipt's own currency. No conversion rule is declared
        ' here.
        Dim vXferAmountInReceiptCurrency As New DecimalValuePropertyInfo
        With vXferAmountInReceiptCurrency
            .Name = "XferAmountInReceiptCurrency"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Transfer Amount in Receipt Currency"
            .Description = "This transient property displays the transfer amount in the receipt currency."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferAmountInReceiptCurrency)

        Dim vPersonalIdentifier As New StringValuePropertyInfo
        With vPersonalIdentifier
            ' A single identifier string, with an ICodeList of identifiers below. The schema does
            ' not tie the value to that list.
            .Name = "PersonalIdentifier"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Personal Identifier"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPersonalIdentifier)

        Dim vPersonalIdentifierList As New ObjectValuePropertyInfo
        With vPersonalIdentifierList
            .Name = "PersonalIdentifierList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Personal Identifier List"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPersonalIdentifierList)

        ' Free string with no length limit. Per its description it holds either the receipt number
        ' or a session ID from the order side.
        Dim vSessionID As New StringValuePropertyInfo
        With vSessionID
            .Name = "SessionID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Session ID"
            .Description = "This transient property contains a Session ID which will be the ReceiptNo or a Session ID passed from the Order Master"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vSessionID)

        ' Int64 with no range, unlike the stored Int64 fields ReceiptNumber and ConcurrencyId.
        Dim vCustomerCreditCardProfileId As New LongValuePropertyInfo
        With vCustomerCreditCardProfileId
            .Name = "CustomerCreditCardProfileId"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Customer Credit Card Profile Id"
            .Description = "This transient property displays the customer credit card profile id."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vCustomerCreditCardProfileId)

        ' start of BO Designer defined values

        Dim vReceiptChargedbackFlag As New BooleanValuePropertyInfo
        ' Transient flag with no default, separate from IsChargeBack, which defaults to False.
        With vReceiptChargedbackFlag
            .Name = "ReceiptChargedbackFlag"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Chargeback"
            .Description = "This transiient property indicates if a receipt has been chargedback"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptChargedbackFlag)

        ' End of BO Designer defined transient Value Properties

        ' Defining transient value properties required in receipt transfer application for deferred CC

        Dim vXferFromDeferredCCAmount As New DecimalValuePropertyInfo
        ' The deferred card amounts from here mirror the collected-amount transfer fields above,
        ' for deferred credit card receipts.
        With vXferFromDeferredCCAmount
            .Name = "XferFromDeferredCCAmount"
            .Type = GetType(Decimal)
            ' Decimal with no range, as with the collected-amount transfer fields.
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "This Receipt - Deferred CC Amount"
            .Description = "This transient property displays the Deferred CC amount paid by the receipt being transferred from. It is used in Receipt Transfer application."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromDeferredCCAmount)


        Dim vXferFromOtherReceiptsDeferredCCAmt As New DecimalValuePropertyInfo
        With vXferFromOtherReceiptsDeferredCCAmt
            .Name = "XferFromOtherReceiptsDeferredCCAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Other Receipts - Deferred CC Amount"
            .Description = "This transient property displays the Deferred CC amount paid by receipts other than the one being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromOtherReceiptsDeferredCCAmt)

        Dim vXferFromDeferredCCAvailForTransferAmt As New DecimalValuePropertyInfo
        With vXferFromDeferredCCAvailForTransferAmt
            .Name = "XferFromDeferredCCAvailForTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            ' The caption is joined from two literals when the property is built.
            .Caption = "Deferred CC Receipt Amount Available for " & " Transfer"
            .Description = "This transient property displays the Deferred CC available-for-transfer amount of the order being transferred from."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromDeferredCCAvailForTransferAmt)

        Dim vXferFromDeferredCCTransferAmt As New DecimalValuePropertyInfo
        With vXferFromDeferredCCTransferAmt
            .Name = "XferFromDeferredCCTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Deferred CC Receipt Transfer Amount"
            .Description = "This transient property displays the Deferred CC transfer amount of the order being transferred from. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferFromDeferredCCTransferAmt)

        Dim vXferToDeferredCCReceiptAmt As New DecimalValuePropertyInfo
        With vXferToDeferredCCReceiptAmt
            .Name = "XferToDeferredCCReceiptAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Deferred CC Receipt Amount"
            .Description = "This transient property displays the Deferred CC receipt amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected

            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vXferToDeferredCCReceiptAmt)

        Dim vXferToDeferredCCTransferAmt As New DecimalValuePropertyInfo
        With vXferToDeferredCCTransferAmt
            .Name = "XferToDeferredCCTransferAmt"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Deferred CC Receipt Transfer Amount"
            .Description = "This transient property displays the Deferred CC transfer amount of the order being transferred to. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vXferToDeferredCCTransferAmt)

        Dim vReceiptTypeDescription As New StringValuePropertyInfo
        With vReceiptTypeDescription
            ' Description text held apart from ReceiptTypeInfo, which links to the receipt type
            ' record itself.
            .Name = "ReceiptTypeDescription"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ReceiptType Description"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vReceiptTypeDescription)

        ' End of Internally Defined Transient Property

        Dim vCanViewPayorChangeHistory As New BooleanValuePropertyInfo
        With vCanViewPayorChangeHistory
            ' Named for the PayorChangeHistory list, but nothing in the schema ties it to that
            ' link, and it has no default.
            .Name = "CanViewPayorChangeHistory"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Can View Payor Change History"
            .Description = "Can View Payor Change History"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vCanViewPayorChangeHistory)

        ' Int64 with no range or default. Per its description it is set from the order side.
        Dim vPreviousAuthorizationId As New LongValuePropertyInfo
        With vPreviousAuthorizationId
            .Name = "PreviousAuthorizationId"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Previous Authorization Id"
            .Description = "This property is used by Order Master Async to send Credit Card Processing Request Answer Id of Pre-Sale"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPreviousAuthorizationId)

        Dim vPhoneNumber As New StringValuePropertyInfo
        With vPhoneNumber
            ' The payor's phone number and, below, the email address are plain transient strings.
            ' The schema does not draw them from the PayorCustomer link.
            .Name = "PhoneNumber"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Phone Number"
            .Description = "This list property displays the phone number of the payor"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPhoneNumber)

        Dim vEmailAddress As New StringValuePropertyInfo
        With vEmailAddress
            .Name = "EmailAddress"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Email"
            .Description = "This list property displays the email address of the payor"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vEmailAddress)

        Dim vVantivCheckTypeList As New ObjectValuePropertyInfo
        With vVantivCheckTypeList
            ' Another ICodeList, kept apart from the CheckTypeCode lookup, which draws from
            ' AppCode under subsystem FAR.
            .Name = "VantivCheckTypeList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "VantivCheckTypeList"
            .Description = "This transient property displays the CheckType codes associated with check processor Vantiv."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vVantivCheckTypeList)

        Dim vIsPayPalReceipt As New BooleanValuePropertyInfo
        With vIsPayPalReceipt
            ' A flag with no default, like IsEcheckReceipt. CreditCardFlag is the only
            ' receipt-kind flag with a column.
            .Name = "IsPayPalReceipt"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "IsPayPalReceipt"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vIsPayPalReceipt)

        Dim vPaypalPayorId As New StringValuePropertyInfo
        With vPaypalPayorId
            .Name = "PaypalPayorId"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Paypal Payor ID"
            .Description = "This transient property displays the paypal payor id."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPaypalPayorId)

        ' The token has no column and no length limit.
        Dim vPaypalToken As New StringValuePropertyInfo
        With vPaypalToken
            .Name = "PaypalToken"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Paypal Token"
            .Description = "This transient property displays the paypal token."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' End of Internally Defined Transient Property
        End With
        Schema.Add(vPaypalToken)

        Dim vAutoRenewToCCFlag As New BooleanValuePropertyInfo
        With vAutoRenewToCCFlag
            .Name = "AutoRenewToCCFlag"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Renew to selected autopay method"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
            ' Defaults to False, so renewal to the chosen payment method stays off unless it is
            ' set.
            .DefaultValue = False
        End With
        Schema.Add(vAutoRenewToCCFlag)

        Dim vOrderNumberAndLinesForAutoRenew As New ObjectValuePropertyInfo
        With vOrderNumberAndLinesForAutoRenew
            .Name = "OrderNumberAndLinesForAutoRenew"
            ' Each entry is a Tuple of a String and an Integer. This matches the String order
            ' number and Int32 line number types used by the transfer fields, such as
            ' XferOrderNumberFrom and XferOrderLineNumberFrom.
            .Type = GetType(List(Of Tuple(Of String, Integer)))
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = ""
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vOrderNumberAndLinesForAutoRenew)

        Dim vShowCreditCardActivitiesGroup As New BooleanValuePropertyInfo
        With vShowCreditCardActivitiesGroup
            ' The first of two display flags with no default. Nothing in this schema sets them.
            .Name = "ShowCreditCardActivitiesGroup"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Show Credit Card Activities Group"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vShowCreditCardActivitiesGroup)

        Dim vShowAuthorizeCreditCardTask As New BooleanValuePropertyInfo
        With vShowAuthorizeCreditCardTask
            .Name = "ShowAuthorizeCreditCardTask"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Show Authorize Credit Card Task"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vShowAuthorizeCreditCardTask)

        ' Track data has no column and no length limit, like the other POS strings that follow.
        Dim vPOSTrackData As New StringValuePropertyInfo
        With vPOSTrackData
            .Name = "POSTrackData"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Track Data"
            .Description = "This transient property displays the point of salel track data."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSTrackData)

        Dim vPOSCapability As New StringValuePropertyInfo
        With vPOSCapability
            ' Like the track data, a plain String with no column and no limit. The same holds for
            ' entry mode, cardholder ID and terminal ID.
            .Name = "POSCapability"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Capability"
            .Description = "This transient property displays the point of salel capability."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSCapability)

        Dim vPOSEntryMode As New StringValuePropertyInfo
        With vPOSEntryMode
            .Name = "POSEntryMode"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Entry Mode"
            .Description = "This transient property displays the point of salel entry mode."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSEntryMode)

        Dim vPOSCardholderID As New StringValuePropertyInfo
        With vPOSCardholderID
            .Name = "POSCardholderID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Cardholder ID"
            .Description = "This transient property displays the point of salel cardholder id."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSCardholderID)

        Dim vPOSTerminalID As New StringValuePropertyInfo
        With vPOSTerminalID
            .Name = "POSTerminalID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Terminal ID"
            .Description = "This transient property displays the point of salel terminal id."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSTerminalID)

        ' Kiosk flag with no default, unlike the boolean flags above that default to False.
        Dim vPOSIsKiosk As New BooleanValuePropertyInfo
        With vPOSIsKiosk
            .Name = "POSIsKiosk"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "POS Is Kiosk"
            .Description = "This transient property displays the point of salel kiosk flag."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vPOSIsKiosk)

        Dim vAddCCToOrderLine As New BooleanValuePropertyInfo
        With vAddCCToOrderLine
            ' Transient, with no default and no column.
            .Name = "AddCCToOrderLine"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Add Card To Order Line"
            .Description = "This transient property is used to add credit card to order lines while payment during renewal in e-biz"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Protected
        End With
        Schema.Add(vAddCCToOrderLine)

        ' Registers the finished schema. Every Schema.Add above must have run first, so the
        ' property set is complete before it becomes visible through Schemas.
        Schemas.Add(Schema)

    End Sub

#End Region


End Class '=== End of class ARReceipts ===
End Namespace
