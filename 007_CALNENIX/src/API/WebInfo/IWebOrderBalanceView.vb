' Balance details for one order line: order and product keys, invoice and due dates, line and
' fulfillment status, bill-to and ship-to customers, currency and exchange-rate data, payment
' flags and balance amounts. The status, currency and auto-pay codes each appear both as an ICode
' and as a String. Only the three amount members can be set.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebOrderBalanceView classes implement.
  ''' </summary>
  Public Interface IWebOrderBalanceView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property DueDate() As Date
    ReadOnly Property NoOfDays() As Integer
    ReadOnly Property PayPriority() As Decimal
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusCodeString() As String
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillStatusCodeString() As String
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property Description() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CurrencyCodeString() As String
    ReadOnly Property PricingCurrencyCode() As String
    ReadOnly Property ExchangeRate() As Decimal
    ReadOnly Property ExchangeRateDate() As Date
    ReadOnly Property AllowPaymentFlag() As Boolean
    ReadOnly Property AutoPayMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AutoPayMethodCodeString() As String
    ''' <summary>
    ''' The three amount members are Strings, not Decimals, so arithmetic or comparison on them
    ''' needs a parse, and the parsed result depends on the culture used.
    ''' </summary>
    Property BaseBalanceAmount() As String
    Property BaseDeferredAmount() As String
    Property ActualBalanceAmount() As String
    ''' <summary>
    ''' OrderCurrency is a plain String, separate from CurrencyCode, CurrencyCodeString and
    ''' PricingCurrencyCode.
    ''' </summary>
    ReadOnly Property OrderCurrency() As String
  End Interface
End Namespace
