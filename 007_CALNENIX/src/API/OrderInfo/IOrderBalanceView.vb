' Contract for one order line's balance view. It combines line and invoice data, bill-to and
' ship-to customer names, a contact address, currency and exchange rate, and the line's AR
' transactions. Nearly every member is read-only. ActualBalanceAmount, ActualDeferredAmount,
' BaseTotalAmount, Writeoff and TaxRatio are the settable ones.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBalanceView classes implement.
  ''' </summary>
  Public Interface IOrderBalanceView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Integer here but Decimal in the advertising views.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Integer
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
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property Description() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property BillSearchName() As String
    ReadOnly Property BillLabelName() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShipSearchName() As String
    ReadOnly Property ShipLabelName() As String
    ''' <summary>
    ''' CurrencyCode is an ICode here, and its String form, CurrencyCodeString, is at the end of the
    ''' interface. FulfillStatusCode, LineStatusCode and LineTypeCode are split the same way.
    ''' </summary>
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PricingCurrencyCode() As String
    ''' <summary>
    ''' ExchangeRate and ExchangeRateDate are read-only and sit beside PricingCurrencyCode, which is
    ''' a plain String.
    ''' </summary>
    ReadOnly Property ExchangeRate() As Decimal
    ReadOnly Property ExchangeRateDate() As Date
    ReadOnly Property AllowPaymentFlag() As Boolean
    ReadOnly Property AutoPayMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryFax() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property BaseBalanceAmount() As Decimal
    ReadOnly Property BaseDeferredAmount() As Decimal
    ''' <summary>
    ''' OrderTransactions returns a whole IARTransactions collection, not a single transaction.
    ''' </summary>
    ReadOnly Property OrderTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property OrderDate() As Date
    ''' <summary>
    ''' ActualBalanceAmount and ActualDeferredAmount are settable, while their Base counterparts
    ''' above are read-only.
    ''' </summary>
    Property ActualBalanceAmount() As Decimal
    Property ActualDeferredAmount() As Decimal
    ReadOnly Property LineTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InvoicePostedFlag() As Boolean
    ''' <summary>
    ''' BaseTotalAmount and Writeoff are settable Decimals, unlike the other amounts on this row.
    ''' </summary>
    Property BaseTotalAmount() As Decimal
    Property Writeoff() As Decimal
    ReadOnly Property CCBillingDescription() As String
    ReadOnly Property CCPhoneBillingDescription() As String
    ReadOnly Property CCURLBillingDescription() As String
    ReadOnly Property CCCityBillingDescription() As String
    ''' <summary>
    ''' TaxRatio is settable here, whereas IOrderDetail exposes its own TaxRatio read-only.
    ''' </summary>
    Property TaxRatio() As Decimal
    ReadOnly Property RenewableFlag() As Boolean
    ReadOnly Property CurrencyCodeString() As String
    ReadOnly Property FulfillStatusCodeString() As String
    ReadOnly Property LineStatusCodeString() As String
    ReadOnly Property LineTypeCodeString() As String
  End Interface
End Namespace
