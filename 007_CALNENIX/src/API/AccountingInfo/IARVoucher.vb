' Contract for a refund voucher that callers build and edit. It covers the customer and address,
' status, refund amounts in base and actual currency, check or credit card payment details, and
' point-of-sale card data. Read-only members expose audit stamps, the concurrency id, the linked
' customer, address and receipt objects, card request answers and the voucher's IARTransactions.
' AuthorizeCreditCard is the only operation; it takes either explicit receipt and card arguments
' or none.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARVoucher classes implement.
  ''' </summary>
  Public Interface IARVoucher
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ContainerType is declared with Overloads over the base business-object contract, the same
    ''' way ICoreBusinessObject declares it.
    ''' </summary>
    Overloads ReadOnly Property ContainerType() As Type
    Property VoucherNumber() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property TransactionDate() As Date
    ''' <summary>
    ''' Status, like address type below, comes both as an ICode and as a matching String property,
    ''' and both forms can be set.
    ''' </summary>
    Property VoucherStatusCode() As CALNENIX.API.Core.ICode
    Property VoucherStatusCodeString() As String
    Property RefundAmount() As Decimal
    Property Comments() As String
    Property PrintDate() As Date
    Property CreditCardFlag() As Boolean
    Property CCAuthorization() As String
    Property CheckNumber() As String
    Property CheckDate() As Date
    Property CustomerAddressId() As Long
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ApplicationEventDetails() As CALNENIX.API.ApplicationInfo.IApplicationEventDetails
    ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions
    Property APTransactionNumber() As Long
    ''' <summary>
    ''' ActualRefundAmount, CurrencyCode and the exchange rate pair with RefundAmount.
    ''' BalanceAvailableToRefund and ActualRefundAmountPerReceipt are separate settable Decimals.
    ''' </summary>
    Property ActualRefundAmount() As Decimal
    Property CurrencyCode() As String
    Property ExchangeRate() As Decimal
    Property ExchangeRateDate() As Date
    Property BalanceAvailableToRefund() As Decimal
    Property ActualRefundAmountPerReceipt() As Decimal
    ReadOnly Property CustomerAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property OrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property ReceiptInfo() As CALNENIX.API.AccountingInfo.IARReceipt
    ''' <summary>
    ''' PreSettledFlag has a setter, whereas VoucherPresettledFlag below is read-only; they are
    ''' separate members.
    ''' </summary>
    Property PreSettledFlag() As Boolean
    Property PayByCheck() As Boolean
    Property CheckPreCutFlag() As Boolean
    ReadOnly Property CreditCardReqAnswers() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers
    ReadOnly Property CreditCardInfo() As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard
    ReadOnly Property AllowForcedRefund() As Boolean
    Property CCSettlementNumber() As String
    Property IsReversalMode() As Boolean
    ReadOnly Property VoucherPresettledFlag() As Boolean
    Property PayPalFlag() As Boolean
    ''' <summary>
    ''' The POS properties carry card data as Strings, and POSIsKiosk is the one Boolean among them.
    ''' </summary>
    Property POSTrackData() As String
    Property POSCapability() As String
    Property POSEntryMode() As String
    Property POSCardholderID() As String
    Property POSTerminalID() As String
    Property POSIsKiosk() As Boolean
    ''' <summary>
    ''' This overload takes the receipt number, card, pre-settled state and application explicitly;
    ''' the parameterless overload below returns a Boolean as well but takes none of them.
    ''' </summary>
    Overloads Function AuthorizeCreditCard(ReceiptNumber As Long, CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard, IsPreSettled As Boolean, Application As String) As Boolean
    Overloads Function AuthorizeCreditCard() As Boolean
  End Interface
End Namespace
