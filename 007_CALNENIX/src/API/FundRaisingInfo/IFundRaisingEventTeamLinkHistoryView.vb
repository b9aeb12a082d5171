' Read-only history row for a team link. It holds the detail and team ids, goal, message, status
' and type codes, linked company and event name, and FiscalYear is the only member with a setter.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinkHistoryView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinkHistoryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FundRaisingEventDetailId() As Long
    ReadOnly Property FundRaisingEventTeamId() As Long
    ReadOnly Property TeamName() As String
    ReadOnly Property TeamGoalAmount() As Decimal
    ReadOnly Property TeamMessage() As String
    ''' <summary>
    ''' These codes come back only as ICode, with no String companion, unlike
    ''' IFundRaisingEventTeamLink.
    ''' </summary>
    ReadOnly Property LinkedTeamStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LinkedCompanyMasterCustomerId() As String
    ReadOnly Property LinkedCompanySubCustomerId() As Integer
    ReadOnly Property LinkedCompanyName() As String
    ReadOnly Property LinkedTeamTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventName() As String
    Property FiscalYear() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
