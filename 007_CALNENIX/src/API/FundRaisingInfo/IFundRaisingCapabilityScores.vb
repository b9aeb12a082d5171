Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCapabilityScores classes implement.
  ''' </summary>
  Public Interface IFundRaisingCapabilityScores
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Sub UpdateEndDates()
  End Interface
End Namespace
