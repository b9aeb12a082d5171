' Declares a read-only view of one receipt linked to an order line. It covers receipt and
' transaction keys, batch, organization, currency and application, ship and bill customer, receipt
' date and status, amounts and exchange rate, references, credit card details and deposits. Every
' member is read-only.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderReceiptInfoView classes implement.
  ''' </summary>
  Public Interface IOrderReceiptInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReceiptNumber() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber and the ship and bill sub-customer ids are Strings in this view.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As String
    ReadOnly Property TransactionTypeCode() As String
    ReadOnly Property Batch() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ReceiptTypeCode() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property Application() As String
    ReadOnly Property ShipMasterCustomer() As String
    ReadOnly Property ShipSubCustomer() As String
    ReadOnly Property BillMasterCustomer() As String
    ReadOnly Property BillSubCustomer() As String
    ''' <summary>
    ''' Dates are the only non-String types besides PaymentAmount: ReceiptDate, ExchangeRateDate,
    ''' the credit card expiration and start dates, and the deferred expiry date are Date.
    ''' </summary>
    ReadOnly Property ReceiptDate() As Date
    ReadOnly Property ReceiptStatusCode() As String
    ReadOnly Property PostedFlag() As String
    ''' <summary>
    ''' Amounts, the exchange rate, and flags such as PostedFlag and CreditCardFlag are typed
    ''' String. Only PaymentAmount is a Decimal, so arithmetic on the others needs parsing first.
    ''' </summary>
    ReadOnly Property BaseAmount() As String
    ReadOnly Property ExchangeRate() As String
    ReadOnly Property ExchangeRateDate() As Date
    ReadOnly Property ReceiptReference() As String
    ReadOnly Property PurchaseOrderReference() As String
    ReadOnly Property CheckReference() As String
    ''' <summary>
    ''' CreditCardReference through CreditCardTransactionId form the card block, with the expiration
    ''' and start dates typed Date and the rest String.
    ''' </summary>
    ReadOnly Property CreditCardReference() As String
    ReadOnly Property CreditCardExpirationDate() As Date
    ReadOnly Property CreditCardName() As String
    ReadOnly Property CreditCardAddress1() As String
    ReadOnly Property CreditCardCity() As String
    ReadOnly Property CreditCardState() As String
    ReadOnly Property CreditCardPostalCode() As String
    ReadOnly Property CreditCardCountryCode() As String
    ReadOnly Property CreditCardAuthorization() As String
    ReadOnly Property CreditCardManualAuthorizationFlag() As String
    ReadOnly Property CreditCardRejectReason() As String
    ReadOnly Property CreditCardBatch() As String
    ReadOnly Property CreditCardIssuerNumber() As String
    ReadOnly Property CreditCardStartDate() As Date
    ReadOnly Property CreditCardSettlementNumber() As String
    ReadOnly Property CreditCardTransactionId() As String
    ReadOnly Property DeferredCCAuthorizationExpiryDate() As Date
    ReadOnly Property CreditCardFlag() As String
    ReadOnly Property BaseDeferredAmount() As String
    ReadOnly Property BaseDepositAmount() As String
    ReadOnly Property ActualDepositAmount() As String
    ReadOnly Property Comments() As String
    ReadOnly Property ActualDeferredAmount() As String
    ReadOnly Property ShipCustomerLabelName() As String
    ReadOnly Property ActualCurrencyCode() As String
    ReadOnly Property PaymentAmount() As Decimal
  End Interface
End Namespace
