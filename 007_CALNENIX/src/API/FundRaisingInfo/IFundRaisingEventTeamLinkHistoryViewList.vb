' Typed collection of IFundRaisingEventTeamLinkHistoryView rows, the type TeamLinkHistory returns.
' It narrows the item methods to that row type but declares no typed indexer, so indexing goes
' through the base collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinkHistoryViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinkHistoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryView)
  End Interface
End Namespace
