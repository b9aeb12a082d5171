' Declares the typed collection of IGLSystemAccount rows, whose elements expose only three
' read-only account Strings. No Fill is declared here.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLSystemAccounts classes implement.
  ''' </summary>
  Public Interface IGLSystemAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item gives typed indexed access in the form accounts(i).
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccount
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccount
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccount
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccount)
  End Interface
End Namespace
