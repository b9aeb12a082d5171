' Defines a read-only view row that combines a household member with a solicitor-team assignment.
' The row holds the household keys and name, the customer and solicitor keys, team and class code,
' dates, campaign, appeal and fund strings with their typed lookups, and the solicitor's names.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorTeamHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorTeamHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' CustomerHouseholdMemberId is a Long, but CustomerHouseholdId is a String.
    ''' </summary>
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingCustomerSolicitorTeamId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' MasterCustomerId with SubCustomerId, and SolicitorMasterCustomer with SolicitorSubCustomer,
    ''' are two separate String-plus-Integer customer keys on the same row.
    ''' </summary>
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property SolicitorMasterCustomer() As String
    ReadOnly Property SolicitorSubCustomer() As Integer
    ReadOnly Property Team() As String
    ''' <summary>
    ''' Team is the String code, while TeamClassCode is an ICode.
    ''' </summary>
    ReadOnly Property TeamClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BeginDate() As Date
    ReadOnly Property EndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property Campaign() As String
    ReadOnly Property Appeal() As String
    ReadOnly Property Fund() As String
    ReadOnly Property Comments() As String
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property SolicitorLastFirstName() As String
    ReadOnly Property SolicitorLabelName() As String
  End Interface
End Namespace
