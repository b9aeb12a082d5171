Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountStructures classes implement.
  ''' </summary>
  Public Interface IGLAccountStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure
    Sub ResetCompanySegmentFlagOnOtherAccountStructures(ByVal oAccStructure As IGLAccountStructure)
  End Interface
End Namespace
