' Describes one credit card request and its answer as a single record: who asked and for which
' customer and receipt, the card and amounts sent, the timestamps and status of the exchange, and
' the results, tokens and messages that came back. Most members are settable scalars. The audit
' and concurrency members and the linked ARReceipts, Customer, CcpReqAnsViewList and CityStateZip
' have getters only. Several fields also appear with an Original or New prefix beside the plain
' field, so one record can carry more than one value of a token, card, receipt or amount.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardReqAnswer classes implement.
  ''' </summary>
  Public Interface ICreditCardReqAnswer
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' This settable Long key shares its name and type with members of ICreditCardLevel2Info and
    ''' the read-only view. ICreditCardReqAnswers.Fill takes a Long parameter of the same name.
    ''' </summary>
    Property CreditCardReqAnswerId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Requester() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Address1() As String
    Property PostalCode() As String
    Property Batch() As String
    Property ReceiptNumber() As Long
    Property VoucherNumber() As Long
    ''' <summary>
    ''' The full account number and PartialCCAccountNumber are declared as separate settable
    ''' strings. Nothing in this contract derives one from the other, so a caller that needs both
    ''' has to set both.
    ''' </summary>
    Property CCAcctNumber() As String
    Property CCExpirationDate() As Date
    Property CurrencyCode() As String
    ''' <summary>
    ''' ActualAmount and BaseAmount are both Decimal, but there is only one CurrencyCode string
    ''' beside them. The contract therefore records two amounts and a single currency code.
    ''' </summary>
    Property ActualAmount() As Decimal
    Property BaseAmount() As Decimal
    Property MerchantId() As String
    Property Application() As String
    Property Comments() As String
    Property ReqTimestamp() As Date
    Property AnswerTimestamp() As Date
    Property ReqStatusDate() As Date
    Property LogMessage() As String
    Property RejectReason() As String
    Property CCAuthorization() As String
    Property AuthReference() As String
    Property SettlementNumber() As Long
    Property IcvFileMovedFlag() As Boolean
    Property PccTransactionId() As String
    Property ItemNumber() As Long
    Property ConfirmationNumber() As String
    ''' <summary>
    ''' The audit stamps and ConcurrencyId have getters only. Callers working through this interface
    ''' can read them but cannot set them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DeferredCCAuthExpDate() As Date
    Property ApprovedFlag() As Boolean
    Property OriginalAuthReference() As String
    ''' <summary>
    ''' ReqTypeCode and ReqStatusCode are plain strings, not the ICode objects used in
    ''' ICreditCardBinRange and ICustomer, so no code object comes with them through this contract.
    ''' </summary>
    Property ReqTypeCode() As String
    Property ReqStatusCode() As String
    Property CCName() As String
    Property City() As String
    Property State() As String
    Property CountryCode() As String
    Property CountryDescription() As String
    Property FirstName() As String
    Property LastName() As String
    Property HomePhone() As String
    Property EmailAddress() As String
    Property CustomerIpAddress() As String
    Property PartialCCAccountNumber() As String
    Property PaymentHandler() As String
    Property CCStartDate() As Date
    Property CCIssuerNumber() As Integer
    Property AVSResult() As String
    Property CvvResult() As String
    Property ErrorCode() As String
    ''' <summary>
    ''' RequestToken sits between OriginalRequestToken and NewRequestToken, three independent
    ''' settable strings. The related OriginalReqType, like them, is a plain string.
    ''' </summary>
    Property RequestToken() As String
    Property OriginalRequestToken() As String
    Property OriginalReqType() As String
    Property ProcessorResponseCode() As String
    Property ProcessorResponseMessage() As String
    Property ResponseCode() As String
    Property ResponseMessage() As String
    Property ZipResult() As String
    ''' <summary>
    ''' These related objects have getters only. Callers reach the receipts, the customer and the
    ''' view list through them but cannot replace them through this interface.
    ''' </summary>
    ReadOnly Property ARReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CcpReqAnsViewList() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerViewList
    ''' <summary>
    ''' CityStateZip has only a getter, while City, State and PostalCode are settable. A combined
    ''' value therefore cannot be written back through this member.
    ''' </summary>
    ReadOnly Property CityStateZip() As String
    Property OriginalReceiptNumber() As Long
    Property SessionID() As String
    Property CustomerCreditCardProfileId() As Long
    Property CCBillingDescription() As String
    Property CCPhoneBillingDescription() As String
    Property CCURLBillingDescription() As String
    Property CCCityBillingDescription() As String
    Property OriginalAcutalAmount() As Decimal
    Property CardType() As String
    ''' <summary>
    ''' The New fields repeat the account number, expiration date, request token and card type with
    ''' their own types, letting one record hold a second set of these values beside the plain ones.
    ''' </summary>
    Property NewCCAcctNumber() As String
    Property NewCCExpirationDate() As Date
    Property NewRequestToken() As String
    Property NewCardType() As String
    Property PrepaidCardFlag() As Boolean
    Property AffluenceIndicator() As String
    Property CardholderType() As String
    Property SourceCountry() As String
    Property PaypalToken() As String
    Property PaypalPayorId() As String
    Property PaypalTransactionId() As String
    Property POSFlag() As Boolean
    Property POSTerminalID() As String
  End Interface
End Namespace
