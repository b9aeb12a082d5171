Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPlannedGivings classes implement.
  ''' </summary>
  Public Interface IFundRaisingPlannedGivings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
