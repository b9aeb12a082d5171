Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountStructures classes implement.
  ''' </summary>
  Public Interface IGLAccountStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Sub ResetCompanySegmentFlagOnOtherAccountStructures(ByVal oAccStructure As IGLAccountStructure)
  End Interface
End Namespace
