' Describes one customer credit card profile that callers can largely edit. It carries customer
' keys and profile id, the card reference, expiry, name, address, start date and issuer number,
' and card attributes with descriptions. It also has the receipt type, the CVV2 number, and links
' to the customer, the stored card and the order card info. SetReadOnlyAndRequired is its only
' method.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderCreditCardDetailView classes implement.
  ''' </summary>
  Public Interface ICustomerOrderCreditCardDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CustomerCreditCardProfileId() As Long
    ReadOnly Property ProfileDate() As Date
    ReadOnly Property PaymentHandler() As CALNENIX.API.Core.ICode
    ReadOnly Property PaymentHandlerString() As String
    ReadOnly Property MerchantId() As String
    Property CCReference() As String
    Property CCExpirationDate() As Date
    ReadOnly Property PartialCCAccountNumber() As String
    Property CCName() As String
    Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    Property CCPostalCode() As String
    Property CCCountryCode() As String
    Property CCStartDate() As Date
    Property CCIssuerNumber() As Integer
    ''' <summary>
    ''' The prepaid, affluence, cardholder type and source country values are settable, while their
    ''' Description counterparts below are read-only.
    ''' </summary>
    Property PrepaidCardFlag() As Boolean
    Property AffluenceIndicator() As String
    Property CardHolderType() As String
    Property SourceCountry() As String
    ReadOnly Property SourceCountryDescription() As String
    ReadOnly Property AffluenceDescription() As String
    ReadOnly Property CardholderTypeDescription() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    ''' <summary>
    ''' UsedInOrder and ValidFlag are read-only, so callers can test them but not change them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property UsedInOrder() As Boolean
    ReadOnly Property ValidFlag() As Boolean
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerCreditCard() As CALNENIX.API.CustomerInfo.ICustomerCreditCard
    ReadOnly Property OrderDetailCCInfo() As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
    Property Cvv2Number() As String
    Property AllowEditProperties() As String
    ReadOnly Property ReceiptTypeDescription() As String
    ReadOnly Property ExpDateString() As String
    Sub SetReadOnlyAndRequired()
  End Interface
End Namespace
