' Declares the typed collection of IGLRevenueAccountPair rows. Unlike the sibling collections, it
' declares no Fill, so no filtered load exists at this level.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLRevenueAccountPairs classes implement.
  ''' </summary>
  Public Interface IGLRevenueAccountPairs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows lets pairs(i) return IGLRevenueAccountPair directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair)
  End Interface
End Namespace
