' Defines the contract for electronic funds transfer setup per organization and organization unit.
' It holds bank routing and account data, contact and shipping details, corporate and tax
' identifiers, and a validity window from BeginDate to EndDate. It also has coded company and
' debit account values, a read-only GL cash account, and two reject-payment attempt counts.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEftInfo classes implement.
  ''' </summary>
  Public Interface IApplicationEftInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property RoutingNumber() As String
    Property BankName() As String
    ''' <summary>
    ''' The account number is exposed both as BankAccountNumber and as BankAccountNumberEncrypted,
    ''' and each is a writable String.
    ''' </summary>
    Property BankAccountNumber() As String
    Property ContactLabelName() As String
    Property ContactFormattedPhone() As String
    Property ContactEmail() As String
    ''' <summary>
    ''' BeginDate and EndDate are Date value types, so they cannot be null, and assigning Nothing
    ''' yields the default Date.
    ''' </summary>
    Property BeginDate() As Date
    Property EndDate() As Date
    Property ShipLabelName() As String
    Property ShipPhone() As String
    Property ShipAddress1() As String
    Property ShipAddress2() As String
    Property ShipAddress3() As String
    Property ShipAddress4() As String
    Property ShipCity() As String
    Property ShipStateCode() As String
    Property ShipPostalCode() As String
    Property ModemNumber() As String
    Property ShipEmail() As String
    Property CorporateName() As String
    Property TaxId() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ProfileCode() As String
    ReadOnly Property GLCashAccount() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
    Property CompanyIdentification() As String
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property DebitAccount() As CALNENIX.API.Core.ICode
    Property BankAccountNumberEncrypted() As String
    Property BankRejPaymentCollectionAttempts() As Integer
    Property MaxRejectPaymentCollectionAttempts() As Integer
  End Interface
End Namespace
