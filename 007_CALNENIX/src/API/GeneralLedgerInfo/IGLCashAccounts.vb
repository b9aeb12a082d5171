' Defines the typed collection of cash accounts, with an IGLCashAccount indexer and typed Fill,
' Add, AddNew, CreateNew and Remove.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCashAccounts classes implement.
  ''' </summary>
  Public Interface IGLCashAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
    ''' <summary>
    ''' Fill's four String arguments correspond to the OrganizationId, OrganizationUnitId,
    ''' ReceiptTypeCode and DebitAccount members of IGLCashAccount, where the last two are ICode,
    ''' not String.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ReceiptTypeCode As String, DebitAccount As String)
    Overloads Function Add(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
    Overloads Sub Remove(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount)
  End Interface
End Namespace
