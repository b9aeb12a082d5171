' Describes a read-only projection of a credit card request/answer record. It repeats nearly every
' field of ICreditCardReqAnswer as a getter and adds display members: description texts, string
' forms of numbers, card reference digits, an approval string and a matching-receipt flag. Its
' dates are typed DateTime, which in Visual Basic is the same type as the Date used in
' ICreditCardReqAnswer. The only settable members are the three Paypal fields and
' OriginalCCAcctNumber, all declared last.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardReqAnswerView classes implement.
  ''' </summary>
  Public Interface ICreditCardReqAnswerView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CreditCardReqAnswerId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Requester() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property Address1() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property Batch() As String
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property VoucherNumber() As Long
    ReadOnly Property CCAcctNumber() As String
    ReadOnly Property CCExpirationDate() As DateTime
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property ActualAmount() As Decimal
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property MerchantId() As String
    ReadOnly Property Application() As String
    ReadOnly Property Comments() As String
    ReadOnly Property ReqTimestamp() As DateTime
    ReadOnly Property AnswerTimestamp() As DateTime
    ReadOnly Property ReqStatusDate() As DateTime
    ReadOnly Property LogMessage() As String
    ReadOnly Property RejectReason() As String
    ReadOnly Property CCAuthorization() As String
    ReadOnly Property AuthReference() As String
    ReadOnly Property SettlementNumber() As Long
    ReadOnly Property IcvFileMovedFlag() As Boolean
    ReadOnly Property PccTransactionId() As String
    ReadOnly Property ItemNumber() As Long
    ReadOnly Property OriginalReceiptNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property DeferredCCAuthExpDate() As DateTime
    ReadOnly Property ApprovedFlag() As Boolean
    ReadOnly Property OriginalAuthReference() As String
    ReadOnly Property ReqTypeCode() As String
    ReadOnly Property ReqStatusCode() As String
    ReadOnly Property CCName() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property CountryCode() As String
    ReadOnly Property CountryDescription() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property HomePhone() As String
    ReadOnly Property EmailAddress() As String
    ReadOnly Property CustomerIpAddress() As String
    ReadOnly Property PartialCCAccountNumber() As String
    ReadOnly Property CCIssuerNumber() As Integer
    ReadOnly Property PaymentHandler() As String
    ReadOnly Property CCStartDate() As DateTime
    ReadOnly Property AVSResult() As String
    ReadOnly Property CvvResult() As String
    ReadOnly Property ErrorCode() As String
    ReadOnly Property RequestToken() As String
    ReadOnly Property OriginalRequestToken() As String
    ''' <summary>
    ''' This member is named OriginalReqTypeCode, whereas ICreditCardReqAnswer declares
    ''' OriginalReqType. Code that copies between the two by member name will not pair them.
    ''' </summary>
    ReadOnly Property OriginalReqTypeCode() As String
    ReadOnly Property ProcessorResponseCode() As String
    ReadOnly Property ProcessorResponseMessage() As String
    ReadOnly Property ResponseCode() As String
    ReadOnly Property ResponseMessage() As String
    ReadOnly Property ZipResult() As String
    ReadOnly Property CCBillingDescription() As String
    ReadOnly Property CCPhoneBillingDescription() As String
    ReadOnly Property CCURLBillingDescription() As String
    ReadOnly Property CCCityBillingDescription() As String
    ReadOnly Property OriginalAcutalAmount() As Decimal
    ReadOnly Property CardType() As String
    ReadOnly Property NewCCAcctNumber() As String
    ReadOnly Property NewCCExpirationDate() As DateTime
    ReadOnly Property NewRequestToken() As String
    ReadOnly Property NewCardType() As String
    ReadOnly Property PrepaidCardFlag() As Boolean
    ReadOnly Property AffluenceIndicator() As String
    ''' <summary>
    ''' CardHolderType differs from ICreditCardReqAnswer's CardholderType only in letter case.
    ''' Visual Basic identifiers are case-insensitive, so the two bind alike in VB code, but a
    ''' default reflection lookup by name is case-sensitive and treats them as different.
    ''' </summary>
    ReadOnly Property CardHolderType() As String
    ReadOnly Property SourceCountry() As String
    ''' <summary>
    ''' SourceCountryDescription sits beside the SourceCountry code string, as AffluenceDescription
    ''' and CardholderTypeDescription do further down. The view carries both the raw value and its
    ''' text, and neither has a counterpart in ICreditCardReqAnswer.
    ''' </summary>
    ReadOnly Property SourceCountryDescription() As String
    ''' <summary>
    ''' HasMatchingReceiptFlag appears only on the view; ICreditCardReqAnswer declares no member of
    ''' this name.
    ''' </summary>
    ReadOnly Property HasMatchingReceiptFlag() As Boolean
    ReadOnly Property CityStateZip() As String
    ''' <summary>
    ''' ReceiptTypeCode is an ICode exposed only by the view. ICreditCardReqAnswer declares no
    ''' receipt type member at all.
    ''' </summary>
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' Approved is a String beside the Boolean ApprovedFlag. CCIssuerNumberString and
    ''' VoucherNumberString are string forms beside the Integer and Long members, giving display
    ''' text that the numeric members cannot.
    ''' </summary>
    ReadOnly Property Approved() As String
    ReadOnly Property CCIssuerNumberString() As String
    ReadOnly Property VoucherNumberString() As String
    ''' <summary>
    ''' CCReferenceStartDigits and CCReferenceEndDigits are separate getter-only strings. They sit
    ''' beside the full and partial account numbers, and the contract does not say how they are
    ''' taken from either.
    ''' </summary>
    ReadOnly Property CCReferenceStartDigits() As String
    ReadOnly Property CCReferenceEndDigits() As String
    ReadOnly Property AffluenceDescription() As String
    ReadOnly Property CardholderTypeDescription() As String
    ''' <summary>
    ''' Unlike everything above them, these four members have setters, so the view can be changed
    ''' through them even though the rest of it is read-only.
    ''' </summary>
    Property PaypalPayorId() As String
    Property PaypalToken() As String
    Property PaypalTransactionId() As String
    Property OriginalCCAcctNumber() As String
  End Interface
End Namespace
