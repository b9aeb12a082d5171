Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinkViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinkViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
