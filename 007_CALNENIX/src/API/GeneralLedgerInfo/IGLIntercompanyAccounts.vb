' Declares the typed collection of IGLIntercompanyAccount rows on top of
' IBusinessObjectCollection. Fill loads it from an organization, a company number and an external
' company number.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLIntercompanyAccounts classes implement.
  ''' </summary>
  Public Interface IGLIntercompanyAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so an index returns IGLIntercompanyAccount directly,
    ''' and Default lets callers write list(i).
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal CompanyNumber As String, ByVal ExternalCompanyNumber As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount)
  End Interface
End Namespace
