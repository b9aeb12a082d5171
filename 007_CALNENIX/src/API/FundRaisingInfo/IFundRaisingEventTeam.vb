' Contract for a fund-raising team record: its ids, name, type and status codes, linked
' constituent and chapter id pairs, and read-only getters leading to its event links, forecasts
' and linked constituent. Codes appear both as ICode and as a String companion, and the audit
' fields and ConcurrencyId are read-only. AddEventToTeam takes one event id and returns a Boolean.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeam classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeam
    Inherits CALNENIX.API.Core.IBusinessObject
    Overloads ReadOnly Property ContainerType() As Type
    Property FundRaisingEventTeamId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TeamName() As String
    Property TeamTypeCode() As CALNENIX.API.Core.ICode
    Property TeamTypeCodeString() As String
    Property ConstituentMasterCustomerId() As String
    Property ConstituentSubCustomerId() As Integer
    Property LinkedConstituentName() As String
    Property ChapterMasterCustomerId() As String
    Property ChapterSubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property LinkedConstituentInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' EventTeamLinks returns the IFundRaisingEventTeamLinks collection, whose Fill takes an event
    ''' detail id and a team id.
    ''' </summary>
    ReadOnly Property EventTeamLinks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks
    Property Comments() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property EventTeamForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    Property TeamStatusCode() As CALNENIX.API.Core.ICode
    Property TeamStatusCodeString() As String
    Property TeamStatusDate() As Date
    Property Skipsave() As Boolean
    Function AddEventToTeam(ByVal EventID As Long) As Boolean
  End Interface
End Namespace
