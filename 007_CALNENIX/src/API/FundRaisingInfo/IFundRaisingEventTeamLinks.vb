' Typed collection of IFundRaisingEventTeamLink items, the type a team's EventTeamLinks returns.
' Fill takes an event detail id and a team id, the two ids a link carries.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinks classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal FundRaisingEventDetailId As Long, ByVal FundRaisingEventTeamId As Long)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
  End Interface
End Namespace
