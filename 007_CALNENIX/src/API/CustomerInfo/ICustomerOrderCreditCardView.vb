' Describes one customer credit card profile for orders. It carries organization and customer
' keys, the profile id and date, payment handler and merchant, and the card reference, expiry,
' partial number and billing address. It also has the receipt type, card type, and usage, validity
' and edit values. CCCity and CCState are the only members callers can set.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderCreditCardView classes implement.
  ''' </summary>
  Public Interface ICustomerOrderCreditCardView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CustomerCreditCardProfileId() As Long
    ReadOnly Property ProfileDate() As Date
    ''' <summary>
    ''' PaymentHandler and ReceiptTypeCode each come as an ICode object and a matching String
    ''' property.
    ''' </summary>
    ReadOnly Property PaymentHandler() As CALNENIX.API.Core.ICode
    ReadOnly Property PaymentHandlerString() As String
    ReadOnly Property MerchantId() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property CCExpirationDate() As Date
    ReadOnly Property PartialCCAccountNumber() As String
    ReadOnly Property CCName() As String
    ReadOnly Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    ReadOnly Property CCPostalCode() As String
    ReadOnly Property CCCountryCode() As String
    ReadOnly Property CCStartDate() As Date
    ReadOnly Property CCIssuerNumber() As Integer
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptTypeCodeString() As String
    ReadOnly Property CreditCardType() As String
    ReadOnly Property UsedInOrder() As Boolean
    ReadOnly Property ValidFlag() As Boolean
    ReadOnly Property AllowEditProperties() As String
    ReadOnly Property ReceiptTypeDescription() As String
  End Interface
End Namespace
