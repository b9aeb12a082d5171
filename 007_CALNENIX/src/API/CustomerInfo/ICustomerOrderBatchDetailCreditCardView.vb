' Exposes a credit card profile in batch detail form, with the same organization, customer, batch,
' profile, handler, merchant, card, address and receipt fields as the batch view. Unlike that
' view, it has no String forms of PaymentHandler and ReceiptTypeCode, and it gives the expiry text
' as ExpDateString.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderBatchDetailCreditCardView classes implement.
  ''' </summary>
  Public Interface ICustomerOrderBatchDetailCreditCardView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32 and Int64 here are the same types as Integer and Long in the other views.
    ''' </summary>
    ReadOnly Property SubCustomerId() As Int32
    ReadOnly Property Batch() As String
    ReadOnly Property CustomerCreditCardProfileId() As Int64
    ReadOnly Property ProfileDate() As DateTime
    ReadOnly Property PaymentHandler() As CALNENIX.API.Core.ICode
    ReadOnly Property MerchantId() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property CCExpirationDate() As DateTime
    ReadOnly Property PartialCCAccountNumber() As String
    ReadOnly Property CCName() As String
    ReadOnly Property CCAddress1() As String
    ReadOnly Property CCCity() As String
    ReadOnly Property CCState() As String
    ReadOnly Property CCPostalCode() As String
    ReadOnly Property CCCountryCode() As String
    ReadOnly Property CCStartDate() As DateTime
    ReadOnly Property CCIssuerNumber() As Integer
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExpDateString() As String
    ReadOnly Property AllowEditProperties() As String
    ReadOnly Property ReceiptTypeDescription() As String
  End Interface
End Namespace
