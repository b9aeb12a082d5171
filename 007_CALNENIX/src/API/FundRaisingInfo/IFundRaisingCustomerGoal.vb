' Contract for a fundraising goal held for a customer within an organization unit. It carries goal
' dates, fiscal year, and fund, appeal and campaign keys as Strings, plus goal and actual donation
' amounts as Decimals. Read-only AppealInfo, FundInfo and CampaignInfo objects sit alongside those
' keys.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerGoal classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCustomerGoalId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' BeginDate, GoalBeginDate and GoalEndDate are DateTime, which in VB is the same type as Date.
    ''' They therefore also read as Date.MinValue when assigned Nothing.
    ''' </summary>
    Property BeginDate() As DateTime
    Property GoalBeginDate() As DateTime
    Property GoalEndDate() As DateTime
    Property ActiveFlag() As Boolean
    Property FiscalYear() As String
    Property Fund() As String
    Property Appeal() As String
    Property Campaign() As String
    Property GoalAmount() As Decimal
    Property Comments() As String
    Property ExpectedDonationTypeCode() As CALNENIX.API.Core.ICode
    Property ExpectedDonationTypeCodeString() As String
    Property ActualDonationAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ''' <summary>
    ''' Takes no arguments and returns nothing, so a caller sees any recalculated value only by
    ''' reading the object afterwards, for example ActualDonationAmount.
    ''' </summary>
    Sub RecalculateActualGivingAmount()
  End Interface
End Namespace
