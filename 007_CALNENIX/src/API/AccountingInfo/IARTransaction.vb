' Defines one accounts-receivable transaction that callers can read and edit: keys, order,
' invoice, bill and ship customers, amounts in actual and base currency, and posting state.
' Read-only members expose audit stamps, the concurrency id and linked objects such as the detail
' and tax collections, receipt, customers, product and order line. WriteOffUnappliedReceipt is the
' only operation, and it returns a collection of transactions rather than a single one.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransaction classes implement.
  ''' </summary>
  Public Interface IARTransaction
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The type code is exposed both as this String and as the ICode property TransactionTypeCode,
    ''' and both have setters; the interface does not say which one governs when both are set.
    ''' </summary>
    Property TransactionTypeCodeString() As String
    Property OrderLineFulfillStatusCode() As String
    ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property DoNotSetInvoiceNumber() As Boolean
    ReadOnly Property ReceiptTypeCodeDescription() As String
    Property ProductReturnAdjustmentFlag() As Boolean
    Property TaxRatio() As Decimal
    Property DueAmount() As Decimal
    ''' <summary>
    ''' Takes the write-off amount, date, account and comments, and returns IARTransactions, so one
    ''' call can yield more than one transaction row.
    ''' </summary>
    Function WriteOffUnappliedReceipt(ByVal Amount As Decimal, ByVal TransactionDate As DateTime, ByVal WriteOffAccount As String, ByVal Comments As String) As CALNENIX.API.AccountingInfo.IARTransactions
    Property ARTransactionNumber() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ProductId() As Long
    Property Subsystem() As String
    Property Batch() As String
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property InvoiceNumber() As String
    Property InvoiceDate() As DateTime
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property ReceiptNumber() As Long
    Property VoucherNumber() As Long
    Property TransactionDate() As DateTime
    Property TransactionTypeCode() As CALNENIX.API.Core.ICode
    Property ActualCurrencyCode() As String
    ''' <summary>
    ''' ActualAmount pairs with ActualCurrencyCode, while BaseAmount has no currency of its own
    ''' here; Xrate and XrateDate sit beside them as separate settable values.
    ''' </summary>
    Property ActualAmount() As Decimal
    Property BaseAmount() As Decimal
    Property Xrate() As Decimal
    Property XrateDate() As DateTime
    Property Comments() As String
    Property PostedFlag() As Boolean
    Property GLTransactionNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' ConcurrencyId has only a getter, like the audit stamps above it, so callers can read it but
    ''' never assign it through this interface.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details and Taxes are read-only references to child collections, so callers change the lines
    ''' through those collections' own Add and Remove rather than by replacing them.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARTransactionDetails
    ReadOnly Property Taxes() As CALNENIX.API.AccountingInfo.IARTransactionTaxes
    ReadOnly Property ReceiptInfo() As CALNENIX.API.AccountingInfo.IARReceipt
    ReadOnly Property BillCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderLineInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ''' <summary>
    ''' Payment currency, amount and rate form a second currency triple beside the Actual ones, and
    ''' each one can be set on its own.
    ''' </summary>
    Property PaymentCurrencyCode() As String
    Property PaymentAmount() As Decimal
    Property PaymentXrate() As Decimal
  End Interface
End Namespace
