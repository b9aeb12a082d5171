' Defines the typed collection of account pairs, with an IGLARAccountPair indexer and typed Add,
' AddNew, CreateNew and Remove, but no Fill of its own.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLARAccountPairs classes implement.
  ''' </summary>
  Public Interface IGLARAccountPairs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name so that this indexer returns IGLARAccountPair.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair)
  End Interface
End Namespace
