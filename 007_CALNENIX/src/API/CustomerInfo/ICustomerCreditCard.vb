' Contract for one stored credit card of a customer within an organization and unit. It holds
' receipt type, card holder and billing fields, read-only audit and display values, and a link to
' stored card profiles through CustomerCreditCardProfileId and CustomerCreditCardProfiles.
' CreateCustomerProfile is the only method and returns nothing.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditCard classes implement.
  ''' </summary>
  Public Interface ICustomerCreditCard
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ReceiptTypeCode is an ICode; ReceiptTypeCodeString at the end carries the same kind of value
    ''' as text, and ReceiptTypeInfo and ReceiptTypeCodeList are read-only companions.
    ''' </summary>
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The reference has a settable form here and a read-only form in CCReference below; only this
    ''' one can be written through the interface.
    ''' </summary>
    Property CCReferenceDecrypted() As String
    Property CCExpirationDate() As Date
    Property CCName() As String
    Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    Property CCPostalCode() As String
    Property CCCountryCode() As String
    Property Cvv2Number() As String
    Property CCStartDate() As Date
    ''' <summary>
    ''' Integer here, while ICustomerCreditCardProfile types CCIssuerNumber as Decimal.
    ''' </summary>
    Property CCIssuerNumber() As Integer
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ''' <summary>
    ''' Read-only; callers cannot set the partial number directly.
    ''' </summary>
    ReadOnly Property PartialCCAccountNumber() As String
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    Property CustomerCreditCardId() As Long
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' The profile id is settable, while the profiles collection below is read-only.
    ''' </summary>
    Property CustomerCreditCardProfileId() As Long
    ReadOnly Property CustomerCreditCardProfiles() As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles
    ReadOnly Property CreditCardType() As String
    ReadOnly Property CCReference() As String
    ''' <summary>
    ''' A settable Boolean whose use is left to the implementing class.
    ''' </summary>
    Property PreventRecursion() As Boolean
    ''' <summary>
    ''' A settable detail view object, unlike the other linked objects here, which are read-only.
    ''' </summary>
    Property CustomerOrderCreditCardDetailView() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView
    Sub CreateCustomerProfile()
    Property ReceiptTypeCodeString() As String
  End Interface
End Namespace
