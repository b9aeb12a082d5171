Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingTeams classes implement.
  ''' </summary>
  Public Interface IFundRaisingTeams
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
