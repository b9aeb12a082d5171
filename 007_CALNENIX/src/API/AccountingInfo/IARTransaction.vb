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
    Property BaseAmount() As Decimal
    ReadOnly Property OrderLineInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    Property PaymentAmount() As Decimal
    Property TransactionDate() As DateTime
    Property InvoiceNumber() As String
  End Interface
End Namespace
