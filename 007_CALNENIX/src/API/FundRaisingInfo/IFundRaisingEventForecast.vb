' Declares one forecasting record carrying detail, team, master and customer keys. It pairs Actual
' and Forecast amounts with walker, national and wrap-around figures, goals and attendance counts.
' Read-only navigations reach the customer, the previous event detail, team links, registrants and
' caption strings. Three operations are declared whose behavior lives in the implementing classes:
' SetForecastToCurrentActuals, DistributeForecastAmongTeams and GetForecastByCompanyFlag.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventForecast classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventForecast
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventForecastingId() As Long
    Property FundRaisingEventDetailId() As Long
    Property FundRaisingEventTeamId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The two registrant average amounts are the only read-only figures among the Actual and
    ''' Forecast amounts. Every count and other amount beside them can be set.
    ''' </summary>
    ReadOnly Property ActualRegistrantAverageAmount() As Decimal
    ''' <summary>
    ''' Registrant counts are Integer here, while IFundRaisingEventCompanyForecastView exposes its
    ''' counts as Int64, so copying from the view narrows them.
    ''' </summary>
    Property ActualNoOfRegistrant() As Integer
    Property ActualCorporateOtherAmount() As Decimal
    Property ActualMatchingGiftAmount() As Decimal
    Property ActualSponsorshipAmount() As Decimal
    Property ActualSneakerSalesAmount() As Decimal
    Property ActualTotalRevenueAmount() As Decimal
    ReadOnly Property ForecastRegistrantAverageAmount() As Decimal
    Property ForecastNoOfRegistrant() As Integer
    Property ForecastCorporateOtherAmount() As Decimal
    Property ForecastMatchingGiftAmount() As Decimal
    Property ForecastSponsorshipAmount() As Decimal
    Property ForecastSneakerSalesAmount() As Decimal
    Property ForecastTotalRevenueAmount() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ActualWalkerMoney() As Decimal
    Property ForecastWalkerMoney() As Decimal
    Property NationalSneakerRevenueAmount() As Decimal
    Property NationalSponsorRevenueAmount() As Decimal
    ReadOnly Property ForecastCompanyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property LinkedCustomerLabelName() As String
    Property ForecastTypeCode() As CALNENIX.API.Core.ICode
    Property ForecastTypeCodeString() As String
    ''' <summary>
    ''' WalkImportedFromEvent returns another IFundRaisingEventForecast with no setter. The related
    ''' ImportedWalkEventDetailId further down is a writable Long.
    ''' </summary>
    ReadOnly Property WalkImportedFromEvent() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast
    ReadOnly Property FundRaisingPreviousEventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ''' <summary>
    ''' There are six read-only caption Strings, three for the walk and three for the year. Each
    ''' names previous actuals, current actuals or current forecast.
    ''' </summary>
    ReadOnly Property PreviousWalkActualsCaption() As String
    ReadOnly Property CurrentWalkActualsCaption() As String
    ReadOnly Property CurrentWalkForecastCaption() As String
    ReadOnly Property PreviousYearActualsCaption() As String
    ReadOnly Property CurrentYearActualsCaption() As String
    ReadOnly Property CurrentYearForecastCaption() As String
    Property ActualWrapAroundAmount() As Decimal
    Property ForecastWrapAroundAmount() As Decimal
    ''' <summary>
    ''' FundEventCompanyTeams returns a team link collection and FundEventTeamLink a single link.
    ''' The three company team counts below are read-only Longs.
    ''' </summary>
    ReadOnly Property FundEventCompanyTeams() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks
    ReadOnly Property FundEventTeamLink() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
    ReadOnly Property CompanyTeamCaptainCount() As Long
    ReadOnly Property CompanyTeamWalkerCount() As Long
    ReadOnly Property CompanyTeamLeadCount() As Long
    ReadOnly Property FundEventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property EventTeamLinkView() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkView
    ReadOnly Property EventCompanyTeamLinkView() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList
    ''' <summary>
    ''' ManualFlag and CompanyForecastTeamRollupFlag can also be set on
    ''' IFundRaisingEventCompanyForecastView, so the same flag names exist on both types.
    ''' </summary>
    Property ManualFlag() As Boolean
    Property LastActualCalcDate() As Date
    Property CompanyForecastTeamRollupFlag() As Boolean
    Property FundRaisingEventMasterId() As Long
    ''' <summary>
    ''' This returns the plural IFundRaisingEventMasters. IFundRaisingEventInvitation and
    ''' IFundRaisingEventInviteListDetail return a single IFundRaisingEventMaster under the same
    ''' property name.
    ''' </summary>
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters
    Property NumofInternalKickoffs() As Long
    Property TeamGoal() As Decimal
    ''' <summary>
    ''' NumofWalkerGoals is Decimal, while the kickoff and attendance counts around it are Long, so
    ''' assigning between them needs an explicit conversion.
    ''' </summary>
    Property NumofWalkerGoals() As Decimal
    Property CorporateRecruitmentEventAttendance() As Long
    Property FamilyTeamEventAttendance() As Long
    Property TeamCaptKickoffAttendance() As Long
    Property AwardsCeremonyAttendance() As Long
    Property ImportedWalkEventDetailId() As Long
    ReadOnly Property Registrants() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ''' <summary>
    ''' SetForecastToCurrentActuals and GetForecastByCompanyFlag return Boolean, while
    ''' DistributeForecastAmongTeams is a Sub, so only the first two give a caller a result to
    ''' check.
    ''' </summary>
    Function SetForecastToCurrentActuals() As Boolean
    Sub DistributeForecastAmongTeams()
    Function GetForecastByCompanyFlag() As Boolean
  End Interface
End Namespace
