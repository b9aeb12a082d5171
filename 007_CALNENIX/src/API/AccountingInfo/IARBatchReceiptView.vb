' Read-only view of one receipt in an AR batch: its type, status, customer and label, currency,
' exchange rate, base and actual amounts, check or CC reference, and its order lines through
' Orders.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchReceiptView classes implement.
  ''' </summary>
  Public Interface IARBatchReceiptView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Batch() As String
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property LabelName() As String
    ''' <summary>
    ''' CurrencyCode is a plain String in this view, while IARBatchDetail exposes it as an ICode.
    ''' </summary>
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property ExchangeRate() As Decimal
    ReadOnly Property ActualAmount() As Decimal
    ReadOnly Property CheckReference() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Orders() As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList
  End Interface
End Namespace
