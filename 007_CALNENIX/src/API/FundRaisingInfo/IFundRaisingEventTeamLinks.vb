Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinks classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
