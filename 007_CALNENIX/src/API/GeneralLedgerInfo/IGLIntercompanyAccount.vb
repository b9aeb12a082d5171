' Declares one intercompany account row: an organization, a company number and an external company
' number, with a debit and a credit account. The company number and both accounts are each exposed
' as an ICode and as a String, and read-only IGLAccountMaster lookups cover the two accounts.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLIntercompanyAccount classes implement.
  ''' </summary>
  Public Interface IGLIntercompanyAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property DebitAccount() As CALNENIX.API.Core.ICode
    Property CreditAccount() As CALNENIX.API.Core.ICode
    ReadOnly Property CreditAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property DebitAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Property ExternalCompanyNumber() As String
    Property CreditAccountString As String
    Property DebitAccountString As String
    Property CompanyNumberString() As String
  End Interface
End Namespace
