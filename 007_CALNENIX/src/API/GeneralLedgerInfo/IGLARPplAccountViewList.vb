Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLARPplAccountViewList classes implement.
  ''' </summary>
  Public Interface IGLARPplAccountViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
