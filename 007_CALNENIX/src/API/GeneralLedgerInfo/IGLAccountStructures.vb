Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountStructures classes implement.
  ''' </summary>
  Public Interface IGLAccountStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
