Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCampaigns classes implement.
  ''' </summary>
  Public Interface IFundRaisingCampaigns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign) As Integer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
  End Interface
End Namespace
