' Read-only view of an unapplied receipt, with its amounts, currency, rate, status, batch, payor
' and label name.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARUnappliedReceiptView classes implement.
  ''' </summary>
  Public Interface IARUnappliedReceiptView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ARTransactionNumber() As Long
    ReadOnly Property TransactionDate() As Date
    ReadOnly Property OrderNumber() As String
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property ActualAmount() As Decimal
    ReadOnly Property ActualCurrencyCode() As String
    ReadOnly Property ExchangeRate() As Decimal
    ''' <summary>
    ''' AvailableForTransfer is typed String, not Boolean.
    ''' </summary>
    ReadOnly Property AvailableForTransfer() As String
    ''' <summary>
    ''' The receipt status is offered both as this ICode and, on the next property, as a plain
    ''' String.
    ''' </summary>
    ReadOnly Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptStatusCodeString() As String
    ReadOnly Property Batch() As String
    ReadOnly Property PayorId() As String
    ReadOnly Property LabelName() As String
    ''' <summary>
    ''' CreditCardFlag is the only property here with a setter.
    ''' </summary>
    Property CreditCardFlag() As Boolean
  End Interface
End Namespace
