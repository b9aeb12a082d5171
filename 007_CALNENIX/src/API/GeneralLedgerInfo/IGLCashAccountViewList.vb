' Defines the typed collection of cash account view rows, with an indexer and Add, AddNew,
' CreateNew and Remove typed to IGLCashAccountView.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCashAccountViewList classes implement.
  ''' </summary>
  Public Interface IGLCashAccountViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' IGLCashAccountView declares no members beyond IBusinessObject, so items read through this
    ''' indexer expose only the base business-object members.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView
    Overloads Function Add(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView
    Overloads Sub Remove(Item As CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView)
  End Interface
End Namespace
