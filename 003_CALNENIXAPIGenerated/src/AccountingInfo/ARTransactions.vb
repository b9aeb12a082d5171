' Defines a bindable, serializable collection of AR transaction items, and the schema that maps
' each item property onto a column of the FAR_TXN table. InitializeClass records the list and item
' interfaces and resolves their concrete types through App. InitializeSchema then reads
' _ListInterface.FullName to name the schema, so it depends on that step having run first. The
' schema holds value columns with their limits, a coded transaction type, relationship lists to
' detail, tax, receipt, customer, product and order-line data, and several transient values that
' name no column. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' IARTransaction and the base collection, and Fill(Long) loads the rows matching one transaction
' number.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Collections.Generic

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below. Bindable and ListBindable
    ''' mark the collection and its list as usable for data binding. Implements IARTransactions is
    ''' what lets the typed Item, AddNew and CreateNew members below satisfy that interface.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindable(True), Description("A collection of ARTransaction objects.")> _
    Public Class ARTransactions
        Inherits BusinessObjectCollection
        Implements IARTransactions

#Region " Constructors "

        ''' <summary>
        ''' Each constructor passes straight to the matching BusinessObjectCollection constructor
        ''' and adds no state of its own. Naming, types and schema come from the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Takes the organization and organization unit identifiers as strings and hands them to
        ''' the base unchanged; nothing here checks them for empty values.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection belongs to a parent object under a given name. InitializeClass
        ''' keeps a non-empty Name rather than replacing it with "ARTransactions".
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the SerializationInfo and StreamingContext signature;
        ''' all restoring of state is left to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Sets the collection's identity. Name is defaulted only when it is empty, so a name given
        ''' through the (Name, ParentObject) constructor survives. The list and item interfaces are
        ''' stored first, and then each is mapped to its concrete API type by
        ''' App.GetAPITypeForInterface; the shared PropertyDescriptors helper uses the same lookup
        ''' for IARTransaction. InitializeSchema reads _ListInterface, so this must run before it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "ARTransactions"
            CALNENIXNamespace = NamespaceEnum.AccountingInfo
            _ListInterface = GetType(IARTransactions)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IARTransaction)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Default Property "

        ''' <summary>
        ''' Bounds-checked indexer. An index outside 0 to Items.Count - 1 returns Nothing instead of
        ''' raising an error: with three items, indexes -1 and 3 both give Nothing, while 0 to 2
        ''' return the cast item. DirectCast raises InvalidCastException if a stored item does not
        ''' implement IARTransaction. Shadows hides the base indexer only for callers holding an
        ''' ARTransactions reference.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IARTransaction Implements CALNENIX.API.AccountingInfo.IARTransactions.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IARTransaction)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Loads by transaction number. The filter is reset so that no earlier criteria combine
        ''' with this one, a single ARTransactionNumber criterion is added as a string, and the
        ''' parameterless Fill does the load. For example, Fill(1042) filters on "1042", and a
        ''' negative number keeps its minus sign through CStr. Overridable, so subclasses can change
        ''' this lookup.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long)
            Me.Filter.Reset()
            Me.Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
            Fill()
        End Sub

        ''' <summary>
        ''' Adds through the base collection and returns Count - 1, read after the add; adding to a
        ''' collection that held three items returns 3. Nothing here checks for duplicates or for
        ''' Nothing.
        ''' </summary>
        Public Function Add(ByVal Item As IARTransaction) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Delegates to the base AddNew and only casts the result. Unlike CreateNew, it does not
        ''' set IsNewObjectFlag here.
        ''' </summary>
        Public Shadows Function AddNew() As IARTransaction Implements CALNENIX.API.AccountingInfo.IARTransactions.AddNew
            Return DirectCast(MyBase.AddNew, IARTransaction)
        End Function

        ''' <summary>
        ''' Builds an object via BaseCreateNew and sets IsNewObjectFlag to True before returning it
        ''' cast to IARTransaction. The cast raises InvalidCastException if the created object does
        ''' not implement that interface. This method itself calls no Add.
        ''' </summary>
        Public Shadows Function CreateNew() As IARTransaction Implements CALNENIX.API.AccountingInfo.IARTransactions.CreateNew
            Dim o As IBusinessObject = MyBase.BaseCreateNew
            o.IsNewObjectFlag = True
            Return DirectCast(o, IARTransaction)
        End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the call reaches the base Remove that takes that type. The
        ''' cast raises InvalidCastException for an item that is not an IBusinessObject.
        ''' </summary>
        Public Sub Remove(ByVal Item As IARTransaction)
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema Definition "
        ''' <summary>
        ''' Builds one Schema describing every property of an AR transaction and registers it in
        ''' Schemas at the end. Each block fills a property-info object (name, column, .NET type,
        ''' caption, required flag, fill priority, limits, access) and adds it with s.Add, so
        ''' properties go in in the order written. Value properties come first, then the coded type,
        ''' then the relationship lists, then transient values that carry no ColumnName.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim s As ISchema

            s = New Schema
            ' The schema is named after the list interface's full name, taken from _ListInterface
            ' as set in InitializeClass.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "AR Transaction"
            ' Every column-backed property below maps to a column of this single table, declared
            ' as a table rather than another database object type.
            s.TableName = "FAR_TXN"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'ARTransactionNumber/FAR_TXN_NO
            Dim ARTransactionNumber As New LongValuePropertyInfo
            ' Transaction number column FAR_TXN_NO, held as Int64. It is the only property in this
            ' schema given a KeyPosition, and the Details and Taxes relationships both link on it.
            With ARTransactionNumber
                .Name = "ARTransactionNumber"
                .ColumnName = "FAR_TXN_NO"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Txn Number"
                .Description = "This value property displays the AR transaction number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                ' Twelve nines each way, -999999999999 to 999999999999, well inside the Int64
                ' range. ReceiptNumber, VoucherNumber and GLTransactionNumber use the same bounds,
                ' while ProductId and ConcurrencyId start at 0 instead.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(ARTransactionNumber)

            'OrderNumber/ORDER_NO
            Dim OrderNumber As New StringValuePropertyInfo
            ' Order number is a required string of at most 10 characters, with left padding using
            ' the character "0" and the prefix "1"; InvoiceNumber uses the same padding with an
            ' empty prefix. It is flagged for advanced search, and the OrderLineInfo and Details
            ' relationships both link on it.
            With OrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "ORDER_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(OrderNumber)

            'OrderLineNumber/ORDER_LINE_NO
            Dim OrderLineNumber As New IntegerValuePropertyInfo
            ' Order line number is an Int32 limited to -999 through 999. Together with
            ' OrderNumber, it forms the link used by OrderLineInfo and Details.
            With OrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(OrderLineNumber)

            'ProductId/PRODUCT_ID
            Dim ProductId As New LongValuePropertyInfo
            ' Product ID is not marked required, unlike most value columns here, and its range
            ' starts at 0. ProductInfo links on it to the product collection.
            With ProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(ProductId)

            'Subsystem/SUBSYSTEM
            Dim Subsystem As New StringValuePropertyInfo
            ' Subsystem code is required, at most 4 characters, with capitalization rule Upper and
            ' High fill priority.
            With Subsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            s.Add(Subsystem)

            'Batch
            Dim Batch As New StringValuePropertyInfo
            ' Batch ID allows up to 10 characters in upper case and is not marked required.
            With Batch
                .Name = "Batch"
                .ColumnName = "BATCH"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Batch"
                .Description = "This value property displays the batch ID."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "BATCH_ID"
            End With
            s.Add(Batch)

            'Application
            Dim Application As New StringValuePropertyInfo
            ' Application code is required, up to 12 characters in upper case. It shares Low fill
            ' priority with the audit columns AddedBy, AddedOn, ChangedBy and ChangedOn.
            With Application
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "APPLICATION_CODE"
            End With

            s.Add(Application)

            'OrganizationId/ORG_ID
            Dim OrganizationId As New StringValuePropertyInfo
            ' OrganizationId and OrganizationUnitId below follow the same rules: required strings
            ' of at most 8 characters, upper case, TypeRef ORG.
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization's ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "ORG"
            End With
            s.Add(OrganizationId)

            'OrganizationUnitId/ORG_UNIT_ID
            Dim OrganizationUnitId As New StringValuePropertyInfo
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "ORG"
            End With
            s.Add(OrganizationUnitId)

            'InvoiceNumber
            Dim InvoiceNumber As New StringValuePropertyInfo
            ' Invoice number is optional, up to 10 characters, padded on the left with "0" and
            ' using an empty prefix.
            With InvoiceNumber
                .Name = "InvoiceNumber"
                .ColumnName = "INVOICE_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Invoice Number"
                .Description = "This value property displays the invoice number."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "INVOICE_NO"
            End With
            s.Add(InvoiceNumber)

            'InvoiceDate
            Dim InvoiceDate As New DateValuePropertyInfo
            ' Invoice date is optional, whereas TransactionDate and XrateDate below are marked
            ' required.
            With InvoiceDate
                .Name = "InvoiceDate"
                .ColumnName = "INVOICE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Invoice Date"
                .Description = "This value property displays the invoice date."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(InvoiceDate)

            'BillMasterCustomerId
            Dim BillMasterCustomerId As New StringValuePropertyInfo
            ' The bill-to customer ID takes its maximum length from
            ' App.ApplicationRuntimeParameters.CustomerIDLength, read when this schema is built,
            ' rather than from a fixed number. It is upper-cased and left-padded with "0". Paired
            ' with BillSubCustomerId, it keys BillCustomerInfo.
            With BillMasterCustomerId
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(BillMasterCustomerId)

            'BillSubCustomerId
            Dim BillSubCustomerId As New IntegerValuePropertyInfo
            ' The bill-to sub ID defaults to 0 and is limited to 0 through 999; ShipSubCustomerId
            ' follows the same rules.
            With BillSubCustomerId
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(BillSubCustomerId)

            'ShipMasterCustomerId
            Dim ShipMasterCustomerId As New StringValuePropertyInfo
            ' Same length, case and padding rules as the bill-to ID, but this one is also flagged
            ' for advanced search. ShipCustomerInfo links on it together with ShipSubCustomerId.
            With ShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Ship-To ID"
                .Description = "This value property displays the ship-to customer ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(ShipMasterCustomerId)

            'ShipSubCustomerId
            Dim ShipSubCustomerId As New IntegerValuePropertyInfo
            With ShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the ship-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(ShipSubCustomerId)

            'ReceiptNumber/RECEIPT_NO
            Dim ReceiptNumber As New LongValuePropertyInfo
            ' Receipt number is optional and is the only link used by the ReceiptInfo
            ' relationship.
            With ReceiptNumber
                .Name = "ReceiptNumber"
                .ColumnName = "RECEIPT_NO"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Receipt Number"
                .Description = "This value property displays the receipt number."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(ReceiptNumber)

            'VoucherNumber/VOUCHER_NO
            Dim VoucherNumber As New LongValuePropertyInfo
            ' Voucher number has the same range as the transaction number, but it is optional and
            ' flagged for advanced search.
            With VoucherNumber
                .Name = "VoucherNumber"
                .ColumnName = "VOUCHER_NO"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Voucher Number"
                .Description = "This value property displays the voucher number."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(VoucherNumber)

            'TransactionDate/TXN_DATE
            Dim TransactionDate As New DateValuePropertyInfo
            With TransactionDate
                .Name = "TransactionDate"
                .ColumnName = "TXN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Txn Date"
                .Description = "This value property displays the transaction date."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(TransactionDate)

            'ActualCurrencyCode/ACTUAL_CURRENCY_CODE
            Dim ActualCurrencyCode As New StringValuePropertyInfo
            ' Currency codes allow up to 6 characters and, unlike the code columns above, set no
            ' capitalization rule; PaymentCurrencyCode repeats these settings.
            With ActualCurrencyCode
                .Name = "ActualCurrencyCode"
                .ColumnName = "ACTUAL_CURRENCY_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Currency"
                .Description = "This value property displays the actual currency code."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 6
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CURRENCY"
            End With
            s.Add(ActualCurrencyCode)

            'ActualAmount/ACTUAL_AMOUNT
            Dim ActualAmount As New DecimalValuePropertyInfo
            ' Amounts are Decimal values limited to plus or minus 9999999999999.99, which is
            ' thirteen digits before the point and two after. BaseAmount uses the same bounds. The
            ' caption shown for this one is "Invoice Amount".
            With ActualAmount
                .Name = "ActualAmount"
                .ColumnName = "ACTUAL_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Invoice Amount"
                .Description = "This value property displays the actual amount."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "AMOUNT"
            End With
            s.Add(ActualAmount)

            'BaseAmount/BASE_AMOUNT
            Dim BaseAmount As New DecimalValuePropertyInfo
            ' Base amount is required, with the same range as ActualAmount.
            With BaseAmount
                .Name = "BaseAmount"
                .ColumnName = "BASE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Base Amount"
                .Description = "This value property displays the base amount."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "AMOUNT"
            End With
            s.Add(BaseAmount)

            ' Exchange rate is a required Decimal between -1000000000 and 1000000000. PaymentXrate
            ' uses the same bounds but is optional.
            Dim Xrate As New DecimalValuePropertyInfo
            With Xrate
                .Name = "Xrate"
                .ColumnName = "XRATE"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "X-Rate"
                .Description = "This value property displays the exchange rate."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -1000000000D
                .MaxValue = 1000000000D
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "EXCHANGE_RATE"
            End With
            s.Add(Xrate)

            ' Exchange rate date is required, like TransactionDate, and has no range set.
            Dim XrateDate As New DateValuePropertyInfo
            With XrateDate
                .Name = "XrateDate"
                .ColumnName = "XRATE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "X-Rate Date"
                .Description = "This value property displays the exchange date."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(XrateDate)

            'Comments
            Dim Comments As New StringValuePropertyInfo
            ' Comments allow up to 2000 characters and load at High fill priority.
            With Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "COMMENTS_LONG"
            End With

            s.Add(Comments)

            'PostedFlag
            Dim PostedFlag As New BooleanValuePropertyInfo
            ' Posted flag defaults to False and uses the YES_NO TypeRef, as
            ' ProductReturnAdjustmentFlag does.
            With PostedFlag
                .Name = "PostedFlag"
                .ColumnName = "POSTED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Txn. Posted"
                .Description = "This value property show whether receipts have been posted."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .DefaultValue = False
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
            End With

            s.Add(PostedFlag)

            'GLTransactionNumber
            Dim GLTransactionNumber As New LongValuePropertyInfo
            ' GL transaction number is optional, loads at High fill priority and uses the shared
            ' twelve-nine range.
            With GLTransactionNumber
                .Name = "GLTransactionNumber"
                .ColumnName = "GL_TXN_NO"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "GL Txn Number"
                .Description = "This value property displays the GL transaction number."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(GLTransactionNumber)

            'AddedBy/ADDOPER
            Dim AddedBy As New StringValuePropertyInfo
            ' The four audit properties (AddedBy, AddedOn, ChangedBy, ChangedOn) all use Low fill
            ' priority. Only AddedBy is marked required, and both user-ID fields are limited to 20
            ' characters in upper case.
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"
            End With
            s.Add(AddedBy)

            'AddedOn/ADDDATE
            Dim AddedOn As New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(AddedOn)

            'ChangedBy/MODOPER
            Dim ChangedBy As New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"
            End With
            s.Add(ChangedBy)

            'ChangedOn/MODDATE
            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(ChangedOn)

            'ConcurrencyId/CONCURRENCY_ID
            Dim ConcurrencyId As New LongValuePropertyInfo
            ' Concurrency ID is an Int64 from 0 through 999999999999, loaded at Top priority.
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(ConcurrencyId)

            'PaymentCurrencyCode
            Dim PaymentCurrencyCode As New StringValuePropertyInfo
            With PaymentCurrencyCode
                .Name = "PaymentCurrencyCode"
                .ColumnName = "PAYMENT_CURRENCY_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Currency"
                .Description = "This value property displays the payment currency's code."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MaxLength = 6
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CURRENCY"
            End With
            s.Add(PaymentCurrencyCode)

            'PaymentAmount
            Dim PaymentAmount As New DecimalValuePropertyInfo
            ' Payment amount is not required, and its bounds are whole numbers, plus or minus
            ' 9999999999999, while ActualAmount's bounds carry two decimal places.
            With PaymentAmount
                .Name = "PaymentAmount"
                .ColumnName = "PAYMENT_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Receipt Amount"
                .Description = "This value property displays the payment amount."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -9999999999999D
                .MaxValue = 9999999999999D
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "AMOUNT"
            End With
            s.Add(PaymentAmount)

            'PaymentXrate
            Dim PaymentXrate As New DecimalValuePropertyInfo
            With PaymentXrate
                .Name = "PaymentXrate"
                .ColumnName = "PAYMENT_XRATE"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "X-Rate"
                .Description = "This value property displays the payment's exchange rate."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .MinValue = -1000000000D
                .MaxValue = 1000000000D
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "EXCHANGE_RATE"
            End With
            s.Add(PaymentXrate)

            ' The return adjustment flag defaults to False and loads at Low fill priority; its
            ' Description states when it is set.
            Dim ProductReturnAdjustmentFlag As New BooleanValuePropertyInfo
            With ProductReturnAdjustmentFlag
                .Name = "ProductReturnAdjustmentFlag"
                .ColumnName = "PRODUCT_RETURN_ADJUSTMENT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Return Adjustment"
                .Description = "This property will set to Yes only when any one returned the Inventory product and application create the adjustment transaction (type=6)."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
                .DefaultValue = False
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
            End With
            s.Add(ProductReturnAdjustmentFlag)

            ' Transaction type is a code property of type AppCode rather than a plain value. It is
            ' required, loads at Top priority and passes Subsystem "FAR" and Type "TXN_TYPE" as
            ' its two CodeParameter entries.
            Dim TransactionTypeCode As New CodePropertyInfo
            With TransactionTypeCode
                .Name = "TransactionTypeCode"
                .ColumnName = "TXN_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Txn Type"
                .Description = "This code property displays the Transaction Type code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Top
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
                .Parameters.Add(New CodeParameter("Type", "TXN_TYPE", False))
            End With
            s.Add(TransactionTypeCode)

            'Lists
            Dim Details As New ListPropertyInfo
            ' Details is a child list of IARTransactionDetails. Its relationship matches three
            ' pairs of same-named properties: ARTransactionNumber with its third argument True,
            ' and OrderNumber and OrderLineNumber with False. Every pair uses
            ' ValuePropogationFlags.Always. MinOccurs and MaxOccurs are both 0 here, whereas the
            ' HasA lists below use a MaxOccurs of 1.
            With Details
                .Name = "Details"
                .Type = GetType(IARTransactionDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays all of the transaction details."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IARTransactionDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ARTransactionNumber", "ARTransactionNumber", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", False, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", False, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.Children

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(Details)

            ' Taxes is a second child list, of IARTransactionTaxes, linked only on
            ' ARTransactionNumber.
            Dim Taxes As New ListPropertyInfo
            With Taxes
                .Name = "Taxes"
                .Type = GetType(IARTransactionTaxes)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the transaction's tax information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IARTransactionTaxes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ARTransactionNumber", "ARTransactionNumber", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.Children

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(Taxes)

            ' ReceiptInfo is a HasA list typed by the item interface IARReceipt but resolved
            ' against the IARReceipts collection. It links on ReceiptNumber and allows at most one
            ' occurrence.
            Dim ReceiptInfo As New ListPropertyInfo
            With ReceiptInfo
                .Name = "ReceiptInfo"
                .Type = GetType(IARReceipt)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Receipt Info"
                .Description = "This list property displays the receipt information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IARReceipts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.HasA

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(ReceiptInfo)

            ' Bill-to customer lookup. This item's BillMasterCustomerId and BillSubCustomerId are
            ' paired with the customer's MasterCustomerId and SubCustomerId, so the first name in
            ' each pair is a property here and the second is a property on the target. A
            ' transaction with bill-to "000123" and sub 0 pairs with the customer holding those
            ' two values.
            Dim BillCustomerInfo As New ListPropertyInfo
            With BillCustomerInfo
                .Name = "BillCustomerInfo"
                .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Bill Customer Info"
                .Description = "This list property displays the bill-to customer information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.HasA

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(BillCustomerInfo)

            ' Product lookup through ProductId, allowing at most one product.
            Dim ProductInfo As New ListPropertyInfo
            With ProductInfo
                .Name = "ProductInfo"
                .Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Product Info"
                .Description = "This list property displays information about the product."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.HasA

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(ProductInfo)

            ' The order-line lookup needs both OrderNumber and OrderLineNumber, and each is marked
            ' True in its pair.
            Dim OrderLineInfo As New ListPropertyInfo
            With OrderLineInfo
                .Name = "OrderLineInfo"
                .Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetail)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Order Line Info"
                .Description = "This list property displays information about the order line."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.HasA

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(OrderLineInfo)

            ' The ship-to customer lookup mirrors BillCustomerInfo but pairs the Ship IDs with the
            ' same customer key properties.
            Dim ShipCustomerInfo As New ListPropertyInfo
            With ShipCustomerInfo
                .Name = "ShipCustomerInfo"
                .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Ship Cusotmer Info"
                .Description = "This property returns information regarding ship to customer of the transaction"
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.HasA

                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(ShipCustomerInfo)

            ' Transient Properties
            Dim OrderLineFulfillStatusCode As New StringValuePropertyInfo
            ' Transient properties set no ColumnName and no DatabaseFillPriority, so none of them
            ' maps to a FAR_TXN column. They are still added to the same schema with public
            ' read-write access.
            With OrderLineFulfillStatusCode
                .Name = "OrderLineFulfillStatusCode"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Line Fulfill Status Code"
                .Description = "This transient property displays the Fulfill Status code for the Order Detail."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(OrderLineFulfillStatusCode)

            ' Boolean transient whose Description states that it suppresses setting the invoice
            ' number from a sale transaction; no default value is set here.
            Dim DoNotSetInvoiceNumber As New BooleanValuePropertyInfo
            With DoNotSetInvoiceNumber
                .Name = "DoNotSetInvoiceNumber"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Do Not Set Invoice Number"
                .Description = "This transient property indicates not to set Invoice Number from sale transaction."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(DoNotSetInvoiceNumber)

            ' String transient holding a receipt type description; no MaxLength is given.
            Dim ReceiptTypeCodeDescription As New StringValuePropertyInfo
            With ReceiptTypeCodeDescription
                .Name = "ReceiptTypeCodeDescription"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Receipt Type"
                .Description = "This transient property gives the receipt type decription of receipt of the transaction."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(ReceiptTypeCodeDescription)

            ' Decimal transient for a tax ratio; its Description gives the formula
            ' ActualTaxAmount/ActualTotalAmount from the order detail table. No range is set.
            Dim TaxRatio As New DecimalValuePropertyInfo
            With TaxRatio
                .Name = "TaxRatio"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Tax Percentage"
                .Description = "This transient property display the ratio of ActualTaxAmount/ActualTotalAmount" & _
                               " from Order Detail Table, used for credit card level 2 processing"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(TaxRatio)

            ' Decimal transient for an order line's due amount; like the other transient values,
            ' it has no limits.
            Dim DueAmount As New DecimalValuePropertyInfo
            With DueAmount
                .Name = "DueAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Due Amount"
                .Description = "This transient property display the due amount for the order line"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
            End With
            s.Add(DueAmount)

            ' The schema is added only after every property is in it, so an exception above leaves
            ' Schemas with no entry from this call.
            Schemas.Add(s)
        End Sub
#End Region

#Region " Generated Schema Helper "
        ''' <summary>
        ''' Shared helper that returns property descriptors for items without needing an instance.
        ''' It resolves the concrete item type the same way InitializeClass does. It then prefers a
        ''' public static PropertyDescriptors method on that type or any base class
        ''' (FlattenHierarchy), and falls back to TypeDescriptor.GetProperties when there is none.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim serializableType As Type = App.GetAPITypeForInterface(GetType(IARTransaction))

            ' GetMethod by name raises AmbiguousMatchException if it finds more than one public
            ' static overload with this name.
            Dim propertyDescriptorsMethod As System.Reflection.MethodInfo = serializableType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If propertyDescriptorsMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(serializableType)
            Else
                ' Invoke with a Nothing target calls the method as static, with no arguments. A
                ' found method that expects parameters raises TargetParameterCountException, and a
                ' return value that is not a PropertyDescriptorCollection makes DirectCast raise
                ' InvalidCastException.
                Return DirectCast(propertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class

End Namespace
