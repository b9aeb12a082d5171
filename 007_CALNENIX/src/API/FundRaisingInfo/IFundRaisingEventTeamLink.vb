' Contract for the link between a team and one event detail, carrying FundRaisingEventDetailId and
' FundRaisingEventTeamId. It holds the goal, message and credit amount, status and transfer
' settings, and a linked constituent id pair, plus read-only getters for the team, event detail,
' forecasts, registrants, history and transactions. CreateReceipt takes a full set of payment
' fields, CreateCompanyForecastingRecord takes none, and both return Boolean.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamLink classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventDetailId() As Long
    Property FundRaisingEventTeamId() As Long
    Property TeamName() As String
    Property TeamGoalAmount() As Decimal
    Property TeamMessage() As String
    ReadOnly Property EventName() As String
    Property CreditAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventTeamInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property EventTeamForecast() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property TeamWalkRegistrants() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ''' <summary>
    ''' CurrentActuals, PreviousActuals and CurrentForecast are Strings, unlike the Decimal
    ''' TeamGoalAmount and CreditAmount, so any arithmetic on them needs parsing first.
    ''' </summary>
    ReadOnly Property CurrentActuals() As String
    ReadOnly Property PreviousActuals() As String
    ReadOnly Property CurrentForecast() As String
    ReadOnly Property NumberOfCaptains() As Long
    ReadOnly Property NumberOfWalkers() As Long
    ReadOnly Property NumberOfTeamLeads() As Long
    ReadOnly Property EventTeamCaptains() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ReadOnly Property EventTeamLeads() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    Property LinkedTeamStatusCode() As CALNENIX.API.Core.ICode
    Property LinkedTeamStatusCodeString() As String
    ReadOnly Property TeamLinkHistory() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkHistoryViewList
    ReadOnly Property IsTeamForecastByCompany() As Boolean
    Property TeamCommitmentFlag() As Boolean
    ''' <summary>
    ''' TransferFlag goes with TransferToEventDetailId and TransfertoEventTeamId, which give the
    ''' destination in the same detail-and-team form as this link's own ids.
    ''' </summary>
    Property TransferFlag() As Boolean
    Property TransferToEventDetailId() As Long
    Property TransfertoEventTeamId() As Long
    Property ConstituentMasterCustomerId() As String
    Property ConstituentSubCustomerId() As Integer
    Property LinkedConstituentName() As String
    ''' <summary>
    ''' Unlike the team's own LinkedConstituentInfo, which returns one ICustomer, this getter
    ''' returns the ICustomers collection.
    ''' </summary>
    ReadOnly Property LinkedConstituentInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property LinkedConstituentForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property TransactionDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView
    ''' <summary>
    ''' Parameters are typed as declared, not as their prefixes suggest: StrCCIssuerNumber is
    ''' Integer, StrCCStartDate is Date and lngDonorSubCustomerid is Long. The dbl-prefixed money
    ''' values are Decimal.
    ''' </summary>
    Function CreateReceipt(strDonorMasterCustomerId As String, lngDonorSubCustomerid As Long, StrRevenueType As String, strReceiptTypeCode As String, strPaymentType As String, strDonorParty As String, intNumberofChecks As Integer, dblTransactionAmount As Decimal, bolNationalRevenue As Boolean, bolDepositatNational As Boolean, strCCReference As String, strCCName As String, dtCCExpirationDate As Date, strCvv2Number As String, StrCCIssuerNumber As Integer, StrCCStartDate As Date, strReceiptNote As String, strOrderNote As String, dblPledgeAmount As Decimal, boolCreatePaymentSchedule As Boolean, boolNoDonorInfo As Boolean) As Boolean
    Function CreateCompanyForecastingRecord() As Boolean
  End Interface
End Namespace
