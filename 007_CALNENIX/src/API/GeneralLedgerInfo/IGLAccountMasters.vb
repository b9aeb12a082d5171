' Defines the typed collection of general ledger accounts, which IGLCompany.AccountMasters and
' IGLCompany.AccountsForCompany both return.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountMasters classes implement.
  ''' </summary>
  Public Interface IGLAccountMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes the two values that key IGLAccountMaster, OrganizationId and Account; Item, Add,
    ''' AddNew, CreateNew and Remove are retyped to IGLAccountMaster.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal Account As String)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
  End Interface
End Namespace
