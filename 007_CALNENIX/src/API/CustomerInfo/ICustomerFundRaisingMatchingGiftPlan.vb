' A matching-gift plan held by a customer, named by organization, unit and a master and sub
' customer pair. It covers the plan's date range and type, per-gift limits, overall plan limit,
' default fund, appeal and campaign, and tribute details. Running totals of matched gifts and
' donations sit beside read-only figures for available amount, pledges, payments and donations and
' donors matched. Fund, Appeal and Campaign are Strings, while FundInfo, CampaignInfo and
' AppealInfo return the related fund-raising objects.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFundRaisingMatchingGiftPlan classes implement.
  ''' </summary>
  Public Interface ICustomerFundRaisingMatchingGiftPlan
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerFundRaisingMatchingGiftPlanId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    ''' <summary>
    ''' The plan type and tribute type codes each come as an ICode with a settable String twin.
    ''' </summary>
    Property MatchingGiftPlanTypeCode() As CALNENIX.API.Core.ICode
    Property MatchingGiftPlanTypeCodeString() As String
    ''' <summary>
    ''' The per-gift limit is a Decimal amount cap paired with a Decimal percentage.
    ''' PerGiftLimitDescription gives a read-only text form of the limit.
    ''' </summary>
    Property PerGiftMatchUpToAmount() As Decimal
    Property PerGiftMatchingPct() As Decimal
    ''' <summary>
    ''' PlanLimitAmount can be set, while PlanLimitReachedDate is read-only.
    ''' </summary>
    Property PlanLimitAmount() As Decimal
    Property Fund() As String
    Property Appeal() As String
    Property Campaign() As String
    Property AcknowledgementName() As String
    Property TributeTypeCode() As CALNENIX.API.Core.ICode
    Property TributeTypeCodeString() As String
    Property InTributeToDescription() As String
    ''' <summary>
    ''' The tribute customer is named by a String master id and an Integer sub id.
    ''' InTributeToCustomerInfo returns that customer as a full ICustomer.
    ''' </summary>
    Property InTributeToMasterCustomer() As String
    Property InTributeToSubCustomer() As Integer
    Property Comments() As String
    ''' <summary>
    ''' The matched quantity and the two amount totals are writable, so they hold whatever is
    ''' assigned. FND720LastUpdateDate is a writable DateTime kept beside them.
    ''' </summary>
    Property TotalMatchedDonationsQuantity() As Long
    Property TotalGiftMatchedAmount() As Decimal
    Property TotalDonationAmount() As Decimal
    Property FND720LastUpdateDate() As DateTime
    ReadOnly Property PlanLimitReachedDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PerGiftLimitDescription() As String
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CustomerFundRaisingMatchingGiftPlanCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property InTributeToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' These five figures are read-only Decimals. DonorsMatched is typed Decimal like the amounts
    ''' around it.
    ''' </summary>
    ReadOnly Property Available() As Decimal
    ReadOnly Property MatchingGiftPledges() As Decimal
    ReadOnly Property MatchingGiftPayments() As Decimal
    ReadOnly Property DonationsMatched() As Decimal
    ReadOnly Property DonorsMatched() As Decimal
    ''' <summary>
    ''' MaximumEmployeeMatchedGiftAmount is a writable Decimal kept separate from the per-gift and
    ''' plan limits.
    ''' </summary>
    Property MaximumEmployeeMatchedGiftAmount() As Decimal
    ''' <summary>
    ''' PlanDescriptionMessage is a read-only String.
    ''' </summary>
    ReadOnly Property PlanDescriptionMessage() As String
  End Interface
End Namespace
