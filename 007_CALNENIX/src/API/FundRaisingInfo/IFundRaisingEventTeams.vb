' Typed collection of IFundRaisingEventTeam items, loaded by Fill from one team id. It narrows the
' item methods to that type but declares no typed indexer.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeams classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeams
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal FundRaisingEventTeamId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
    Overloads Sub Remove(ByVal item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam)
  End Interface
End Namespace
