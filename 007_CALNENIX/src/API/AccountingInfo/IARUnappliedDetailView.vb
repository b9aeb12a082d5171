' Read-only view of an unapplied AR amount, with its order, receipt, base and actual amounts,
' currency, rate, transfer order and detail lines.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARUnappliedDetailView classes implement.
  ''' </summary>
  Public Interface IARUnappliedDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ARTransactionNumber() As Long
    ReadOnly Property OrderNumber() As String
    ReadOnly Property TransactionDate() As Date
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property ActualAmount() As Decimal
    ReadOnly Property TransferOrder() As String
    ReadOnly Property ActualCurrencyCode() As String
    ReadOnly Property ExchangeRate() As Decimal
    ''' <summary>
    ''' Comments is the only settable member; every other property, including the String-typed
    ''' TransactionTypeCode, is read-only.
    ''' </summary>
    Property Comments() As String
    ReadOnly Property TransactionTypeCode() As String
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARTransactionDetails
  End Interface
End Namespace
