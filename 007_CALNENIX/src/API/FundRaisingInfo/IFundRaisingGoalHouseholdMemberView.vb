' Describes a read-only row that joins a household member to a fundraising customer goal, with the
' goal's dates, amount, fund, appeal and campaign. The fund, appeal and campaign also come back as
' read-only Info properties typed as the related business objects. ActualDonationAmount is the
' only member with a setter. RecalculateActualGivingAmount is the only method.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingGoalHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingGoalHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingCustomerGoalId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ''' <summary>
    ''' Date is a value type, so none of these three dates can be Nothing, and an unset one holds
    ''' the type's default value.
    ''' </summary>
    ReadOnly Property BeginDate() As Date
    ReadOnly Property GoalBeginDate() As Date
    ReadOnly Property GoalEndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property FiscalYear() As String
    ReadOnly Property Fund() As String
    ReadOnly Property Appeal() As String
    ReadOnly Property Campaign() As String
    ReadOnly Property GoalAmount() As Decimal
    ReadOnly Property Comments() As String
    ''' <summary>
    ''' The same expected donation type is exposed both as an ICode and, just below, as a String.
    ''' </summary>
    ReadOnly Property ExpectedDonationTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExpectedDonationTypeCodeString() As String
    Property ActualDonationAmount() As Decimal
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    Sub RecalculateActualGivingAmount()
  End Interface
End Namespace
