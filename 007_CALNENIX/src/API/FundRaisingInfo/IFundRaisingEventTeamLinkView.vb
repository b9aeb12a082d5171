' View row for a team's link to an event that also carries editable organization, type, transfer,
' status and forecast fields. The ids, goal, message and team name are read-only, while the
' forecast amounts, transfer targets and LinkedCompanyName are settable. AddSelectedTeamtoWalk
' takes a source and a target event detail id and a String of team ids, and returns a Boolean.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLinkView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLinkView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property EventId() As Long
    ReadOnly Property TeamId() As Long
    ReadOnly Property GoalAmount() As Decimal
    ReadOnly Property TeamMessage() As String
    ReadOnly Property TeamName() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TeamTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' TransferToDetailId and TransferToTeamId are Integer here, while the matching transfer ids on
    ''' IFundRaisingEventTeamLink are Long.
    ''' </summary>
    Property TransferToDetailId() As Integer
    Property TransferToTeamId() As Integer
    ReadOnly Property ImportStatus() As String
    ReadOnly Property ChapterId() As String
    ReadOnly Property ChapterSubId() As Integer
    ReadOnly Property LinkedCompanyId() As String
    ReadOnly Property LinkedCompanySubId() As Integer
    ReadOnly Property EventTeamForecast() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property EventTeamCaptains() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ''' <summary>
    ''' The forecast amounts are Decimal and the registrant count is Long.
    ''' ForecastTotalRevenueAmount is settable like the others, and nothing in this interface
    ''' derives it from the other amounts.
    ''' </summary>
    Property ForecastCorporateOtherAmount() As Decimal
    Property ForecastMatchingGiftAmount() As Decimal
    Property ForecastNoOfRegistrant() As Long
    Property ForecastRegistrantAmount() As Decimal
    Property ForecastRegistrantAverageAmount() As Decimal
    Property ForecastSneakerSalesAmount() As Decimal
    Property ForecastSponsorshipAmount() As Decimal
    Property ForecastTotalRevenueAmount() As Decimal
    Property ForecastWalkerMoney() As Decimal
    Property TeamStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventCompanyForecast() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property LinkedCompanyInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property LinkedCompanyName() As String
    Function AddSelectedTeamtoWalk(ByVal CopyFromEventDetailID As Long, ByVal CopytoEventDetailID As Long, ByVal TeamIds As String) As Boolean
  End Interface
End Namespace
