' Declares one receipt type setting. It holds the description, availability, display order, card
' start digits and length, and the card, e-check and other receipt flags. GL cash accounts and
' merchant parameters are read-only. IsCreditCardNumberValidForReceiptType takes a card number
' String and returns a Boolean.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptType classes implement.
  ''' </summary>
  Public Interface IARReceiptType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property WebDescription() As String
    Property Availability() As CALNENIX.API.Core.ICode
    Property AvailabilityString() As String
    Property WebUsage() As Integer
    Property DisplayOrder() As Integer
    ''' <summary>
    ''' CCStartDigits and CCLength are both Strings, not numbers.
    ''' </summary>
    Property CCStartDigits() As String
    Property CCLength() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The card, e-check and other receipt flags are separate settable Booleans, and the interface
    ''' does not stop more than one being set.
    ''' </summary>
    Property CreditCardReceiptFlag() As Boolean
    Property DefaultForNewBatchFlag() As Boolean
    Property ReceiptTypeCode() As String
    Property PaymentHandler() As CALNENIX.API.Core.ICode
    Property PaymentHandlerString() As String
    ReadOnly Property GLCashAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts
    Property ValidateCheckDigitFlag() As Boolean
    ''' <summary>
    ''' SwitchOrSoloCardFlag is read-only, unlike the other flags.
    ''' </summary>
    ReadOnly Property SwitchOrSoloCardFlag() As Boolean
    Property CreditCardTypeCode() As CALNENIX.API.Core.ICode
    Property CreditCardTypeCodeString() As String
    ReadOnly Property Merchants() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMasters
    Property eCheckReceiptFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property PayPalReceiptFlag() As Boolean
    Function IsCreditCardNumberValidForReceiptType(ByVal CreditCardNumber As String) As Boolean
  End Interface
End Namespace
