' Defines a general ledger account keyed by organization and account. It has a description, class
' and function codes, a company number, an active flag, read-only audit fields and read-only
' lookups of its organization and AR transaction details.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountMaster classes implement.
  ''' </summary>
  Public Interface IGLAccountMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property Account() As String
    Property Description() As String
    Property AccountClassCode() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property AccountFunctionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ReadOnly Property ARTransactionDetails() As CALNENIX.API.AccountingInfo.IARTransactionDetails
    ''' <summary>
    ''' CompanyNumber is an ICode with a settable String twin, CompanyNumberString.
    ''' </summary>
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' IsValidSegmentAccount is a String, not a Boolean, so callers must compare its text rather
    ''' than test it as a flag.
    ''' </summary>
    ReadOnly Property IsValidSegmentAccount() As String
    Property CompanyNumberString() As String
  End Interface
End Namespace
