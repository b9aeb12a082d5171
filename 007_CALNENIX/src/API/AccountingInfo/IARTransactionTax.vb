' Contract for one tax line on an AR transaction. It is keyed by the transaction number and an
' order sales tax id, holds a base tax amount, and has read-only audit and concurrency fields.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionTax classes implement.
  ''' </summary>
  Public Interface IARTransactionTax
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ARTransactionNumber() As Long
    Property OrderSalesTaxId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property TransactionDate() As Date
    Property BaseTaxAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
