' Contract for one stored card profile of a customer, holding the profile reference, payment
' handler, merchant id, card and address fields, and read-only audit values. Expiry state is
' read-only through IsCardExpired, IsProfileExpired and IsExpirationDateChangeAllowed, so callers
' query it rather than set it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditCardProfile classes implement.
  ''' </summary>
  Public Interface ICustomerCreditCardProfile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerCreditCardProfileId() As Int64
    Property ProfileReference() As String
    Property ProfileDate() As Date
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    ''' <summary>
    ''' PaymentHandler is an ICode; PaymentHandlerString at the end gives the same kind of value as
    ''' text.
    ''' </summary>
    Property PaymentHandler() As CALNENIX.API.Core.ICode
    Property MerchantId() As String
    Property CCReference() As String
    Property CCExpirationDate() As Date
    Property CCName() As String
    Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    Property CCPostalCode() As String
    Property CCStartDate() As Date
    ''' <summary>
    ''' Decimal here, while ICustomerCreditCard uses Integer for CCIssuerNumber.
    ''' </summary>
    Property CCIssuerNumber() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' An ICode here, while ICustomerCreditCard keeps CCCountryCode as a String;
    ''' CCCountryCodeString below holds the text form.
    ''' </summary>
    Property CCCountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Settable in this profile contract, but read-only in ICustomerCreditCard.
    ''' </summary>
    Property PartialCCAccountNumber() As String
    Property ProfileReferenceType() As String
    ''' <summary>
    ''' The three Is flags have no setters, so their values come from the implementing class.
    ''' </summary>
    ReadOnly Property IsCardExpired() As Boolean
    ReadOnly Property IsProfileExpired() As Boolean
    ReadOnly Property IsExpirationDateChangeAllowed() As Boolean
    Property CardType() As String
    Property PrepaidCardFlag() As Boolean
    Property AffluenceIndicator() As String
    Property CardholderType() As String
    Property SourceCountry() As String
    Property CCCountryCodeString() As String
    Property PaymentHandlerString() As String
  End Interface
End Namespace
