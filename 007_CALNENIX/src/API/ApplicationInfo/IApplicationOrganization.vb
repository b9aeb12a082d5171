' Contract for an organization-level business object: scalar settings, values for formatting
' general-ledger accounts, and read-only child collections of GL structures, masters, companies
' and organization units. Every implementing class must supply each member, so adding one here
' breaks those classes until they are updated.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganization classes implement.
  ''' </summary>
  Public Interface IApplicationOrganization
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AccountingMethodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' CurrencyCode, DefaultCountryCode and DefaultCreditTerms each sit beside a String property
    ''' with the same stem. AccountingMethodCode has no such String twin, and TaxCalcLevelCodeString
    ''' has no ICode twin.
    ''' </summary>
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property DefaultCountryCode() As CALNENIX.API.Core.ICode
    Property DefaultCountryCodeString() As String
    Property DefaultCreditTerms() As CALNENIX.API.Core.ICode
    Property GLAccountMask() As String
    Property GLAccountSeparator() As String
    ReadOnly Property GLAccountStructures() As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures
    ReadOnly Property OrganizationUnits() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits
    Property CurrencyCodeString() As String
    Property DefaultCreditTermsString() As String
    Property OrganizationName() As String
    Property GLAccountRegularExpression As String
    Property GLCloseDate() As Date
    Property TaxCalcLevelCodeString() As String
    Sub ComputeAccountMask()
    Property FixedGLAcctLengthFlag() As Boolean
    Property GLAccountLength() As Integer
    ReadOnly Property GLAccountMasters() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    ReadOnly Property GLCompanies() As CALNENIX.API.GeneralLedgerInfo.IGLCompanies
    Property OrganizationId() As String
    Property ValidateGLSegmentFlag() As Boolean
  End Interface
End Namespace
