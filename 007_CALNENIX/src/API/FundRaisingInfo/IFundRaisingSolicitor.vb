' Defines a fund-raising solicitor within an organization and unit, identified by a
' master-customer string plus a sub-customer integer, with begin and end dates and an active flag.
' It links out to goals, team links, credits and prospect plans, and exposes read-only donation,
' pipeline and activity figures. It also declares operations that create prospect plans, check for
' or look up a prospect, and reset metrics. Most members return other interfaces of this
' namespace, and ReassignedToSolicitor returns this same interface type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitor classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitor
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Customer keys here always come as a String master part plus an Integer sub part: the
    ''' solicitor, the prospect and the reassignment target each have such a pair.
    ''' </summary>
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property BeginDate() As Date
    Property EndDate() As Date
    Property ActiveFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Goals() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals
    ''' <summary>
    ''' FundRaisingCustomerSolicitorTeams, Teams and Prospects all share the type
    ''' IFundRaisingCustomerSolicitorTeams, so the type alone does not tell these lists apart.
    ''' </summary>
    ReadOnly Property FundRaisingCustomerSolicitorTeams() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    ReadOnly Property SolicitorSoftCredits() As Decimal
    ReadOnly Property SolicitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FundRaisingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property Teams() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    ReadOnly Property Prospects() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    ''' <summary>
    ''' The counts are Long, except NumberOfTasks, which is Integer; the money figures are Decimal;
    ''' every one of them has a getter only.
    ''' </summary>
    ReadOnly Property NumberOfAssignedProspects() As Long
    ReadOnly Property NumberOfActiveSolicitationPlans() As Long
    ReadOnly Property NumberOfPlanActivitiesThisMonth() As Long
    ReadOnly Property RawPipelineValue() As Decimal
    ReadOnly Property WeightedPipelineValue() As Decimal
    ReadOnly Property ProspectPlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans
    ReadOnly Property TotalDonationsLinkedToSolicitor() As Decimal
    ReadOnly Property TotalDonationsYTDLinkedToSolicitor() As Decimal
    ReadOnly Property SolicitorTotalDonations() As Decimal
    ReadOnly Property SolicitorTotalDonationsYTD() As Decimal
    ReadOnly Property NumberOfTasks() As Integer
    ReadOnly Property ProspectInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' ProspectMasterID and ProspectSubId are settable, while GetProspectInfo takes the same pair
    ''' as arguments and returns an ICustomer, the type of ProspectInfo.
    ''' </summary>
    Property ProspectMasterID() As String
    Property ProspectSubId() As Integer
    ReadOnly Property MovePlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans
    Property FundRaisingCustomer() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer
    ''' <summary>
    ''' ReassignedToSolicitor is a read-only IFundRaisingSolicitor, beside the settable master and
    ''' sub key pair for the same target.
    ''' </summary>
    ReadOnly Property ReassignedToSolicitor() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor
    Property ReassignedToSolicitorMasterCustomer() As String
    Property ReassignedToSolicitorSubCustomer() As Integer
    ReadOnly Property TotalInkindDonationsLinkedToSolicitor() As Decimal
    ReadOnly Property TotalMemoDonationsLinkedToSolicitor() As Decimal
    ReadOnly Property TotalAssetDonationsLinkedToSolicitor() As Decimal
    ReadOnly Property TotalStockDonationsLinkedToSolicitor() As Decimal
    ReadOnly Property TotalPlannedGivingDonationsLinkedToSolicitor() As Decimal
    ''' <summary>
    ''' TasksForSolicitor takes a status string and a DateTime and returns an
    ''' IFundRaisingProspectMovesPlanTasks list.
    ''' </summary>
    Function TasksForSolicitor(ByVal TaskStatus As String, ByVal ProjectedCompletionDate As DateTime) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks
    ''' <summary>
    ''' Both plan-creation functions report their outcome as a Boolean. They differ only in their
    ''' first argument: CreateMovesPlanForProspect takes a Long template id, while
    ''' CreateAdHocPlanForProspect takes a String plan type.
    ''' </summary>
    Function CreateMovesPlanForProspect(ByVal PlanTemplateId As Long, ByVal ProspectMasteId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean
    Function CreateAdHocPlanForProspect(ByVal MovesPlanType As String, ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean
    Sub CreateSolicitorCustomerTeamRecord()
    ''' <summary>
    ''' ProspectExists needs a begin date as well as the master and sub key of the prospect.
    ''' </summary>
    Function ProspectExists(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal BeginDate As Date) As Boolean
    Sub ResetSolicitorMetrics()
    Function GetProspectInfo(ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer) As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
