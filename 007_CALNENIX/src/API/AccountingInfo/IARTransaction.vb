Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransaction classes implement.
  ''' </summary>
  Public Interface IARTransaction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TransactionTypeCodeString() As String
    Property OrderLineFulfillStatusCode() As String
    ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property DoNotSetInvoiceNumber() As Boolean
    ReadOnly Property ReceiptTypeCodeDescription() As String
    Property ProductReturnAdjustmentFlag() As Boolean
    Property TaxRatio() As Decimal
    Property DueAmount() As Decimal
    Function WriteOffUnappliedReceipt(ByVal Amount As Decimal, ByVal TransactionDate As DateTime, ByVal WriteOffAccount As String, ByVal Comments As String) As CALNENIX.API.AccountingInfo.IARTransactions
    Property ARTransactionNumber() As Long
    Property ActualAmount() As Decimal
    Property ActualCurrencyCode() As String
    Property Application() As String
    Property BaseAmount() As Decimal
    Property Batch() As String
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property Comments() As String
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARTransactionDetails
    Property GLTransactionNumber() As Long
    Property InvoiceDate() As DateTime
    Property InvoiceNumber() As String
    Property OrderLineNumber() As Integer
    Property OrderNumber() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PaymentAmount() As Decimal
    Property PaymentCurrencyCode() As String
    Property PaymentXrate() As Decimal
    Property PostedFlag() As Boolean
    Property ProductId() As Long
    ReadOnly Property ReceiptInfo() As CALNENIX.API.AccountingInfo.IARReceipt
    Property ReceiptNumber() As Long
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property Subsystem() As String
    ReadOnly Property Taxes() As CALNENIX.API.AccountingInfo.IARTransactionTaxes
    Property TransactionDate() As DateTime
    Property TransactionTypeCode() As CALNENIX.API.Core.ICode
    Property VoucherNumber() As Long
    Property Xrate() As Decimal
    Property XrateDate() As DateTime
  End Interface
End Namespace
