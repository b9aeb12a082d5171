' Defines one solicitor goal. It holds a Decimal GoalAmount and a settable ActualDonationAmount,
' tied to a solicitor key, a goal date range, a fiscal year and fund, appeal and campaign strings.
' It also carries read-only audit fields and read-only lookups of the related fund, appeal and
' campaign.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorGoal classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' FundRaisingSolicitorGoalId is the Long that IFundRaisingSolicitorGoals.Fill takes as its
    ''' only argument.
    ''' </summary>
    Property FundRaisingSolicitorGoalId() As Long
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property BeginDate() As Date
    Property GoalBeginDate() As Date
    Property GoalEndDate() As Date
    Property ActiveFlag() As Boolean
    Property FiscalYear() As String
    ''' <summary>
    ''' Fund, Appeal and Campaign are plain strings; FundInfo, AppealInfo and CampaignInfo expose
    ''' the matching typed objects read-only.
    ''' </summary>
    Property Fund() As String
    Property Appeal() As String
    Property Campaign() As String
    Property GoalAmount() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    Property ActualDonationAmount() As Decimal
    Property ExpectedDonationTypeCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
