' Defines the typed collection of general ledger companies. Besides the typed indexer, Fill, Add,
' AddNew, CreateNew and Remove, it declares two account-copy operations and ResetAccounts.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCompanies classes implement.
  ''' </summary>
  Public Interface IGLCompanies
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLCompany
    ''' <summary>
    ''' Fill takes OrganizationId and CompanyNumber, the two String values that key IGLCompany.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal CompanyNumber As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLCompany) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLCompany
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLCompany
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLCompany)
    ''' <summary>
    ''' CopyAccountsFromCompany takes the target company number as a String, but
    ''' CopyAccountsFromMask takes it as a Long, while IGLCompany.CompanyNumber is a String.
    ''' </summary>
    Sub CopyAccountsFromCompany(ByVal CompanyFromNumber As String, ByVal AccountMask As String, ByVal CompanyToNumber As String, ByVal CompanyToName As String)
    Sub CopyAccountsFromMask(ByVal CompanyToNumber As Long, ByVal CompanyToName As String, ByVal AccountMaskTo As String)
    Sub ResetAccounts()
  End Interface
End Namespace
