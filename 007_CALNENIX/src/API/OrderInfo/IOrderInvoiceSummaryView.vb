' Read-only invoicing summary for one order line: identifiers, status, billed, paid and balance
' amounts, and currency. Only InvoiceDate can be set.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderInvoiceSummaryView classes implement.
  ''' </summary>
  Public Interface IOrderInvoiceSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property Description() As String
    ''' <summary>
    ''' Line status appears both as an ICode object and as a String. CurrencyCode follows the same
    ''' pattern further down.
    ''' </summary>
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusCodeString() As String
    ''' <summary>
    ''' Amounts come in a Base set and an Actual set. Each set holds net billed, posted paid and
    ''' balance, all as Decimal.
    ''' </summary>
    ReadOnly Property BaseNetBilledAmount() As Decimal
    ReadOnly Property BasePostedPaidAmount() As Decimal
    ReadOnly Property BaseBalanceAmount() As Decimal
    ReadOnly Property PayPriority() As Decimal
    ReadOnly Property ActualBalanceAmount() As Decimal
    ReadOnly Property ActualNetBilledAmount() As Decimal
    ReadOnly Property ActualPostedPaidAmount() As Decimal
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CurrencyCodeString() As String
    Property InvoiceDate() As DateTime
  End Interface
End Namespace
