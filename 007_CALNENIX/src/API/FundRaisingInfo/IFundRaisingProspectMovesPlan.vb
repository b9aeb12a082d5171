' Declares a prospect moves plan: a prospect customer worked through stages and statuses toward a
' gift goal. The plan carries primary contact, lead volunteer and solicitor customers, child
' collections of tasks, comments, stages, solicitor teams and capability scores, and operations
' that build tasks from a template or check for an existing plan. Customers are identified by a
' string master id plus an integer sub id.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlan classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlan
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProspectMovesPlanId() As Long
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId together form the prospect's key, and the primary
    ''' contact, lead volunteer and solicitor follow the same two-part pattern.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property FundRaisingMovesPlanTemplateId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PrimaryContactMasterCustomerId() As String
    Property PrimaryContactSubCustomerId() As Integer
    Property PrimarySearchGroup() As String
    Property LeadVolunteerMasterCustomerId() As String
    Property LeadVolunteerSubCustomerId() As Integer
    ''' <summary>
    ''' Fund and Campaign are plain strings here, with no ICode form.
    ''' </summary>
    Property Fund() As String
    Property Campaign() As String
    Property MovesPlanStageCode() As CALNENIX.API.Core.ICode
    Property MovesPlanStageCodeString() As String
    Property MovesPlanStatusCode() As CALNENIX.API.Core.ICode
    Property MovesPlanStatusCodeString() As String
    Property ListCode() As String
    Property PriorityRatingCode() As CALNENIX.API.Core.ICode
    Property PriorityRatingCodeString() As String
    Property ProspectSource() As String
    Property GiftGoalAmount() As Decimal
    Property CompletedFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property SolicitorMastCustId() As String
    Property SolicitorSubCustId() As Integer
    ''' <summary>
    ''' ProspectCustomer returns the ICustomers collection, while the solicitor, contact, lead
    ''' volunteer and CustomerInfo lookups each return a single ICustomer.
    ''' </summary>
    ReadOnly Property ProspectCustomer() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property SolicitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PrimaryContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FundRaisingCustomer() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Tasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTasks
    ReadOnly Property Templates() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates
    ReadOnly Property Comments() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments
    Property MovesPlanType() As CALNENIX.API.Core.ICode
    Property MovesPlanTypeString() As String
    ReadOnly Property SolicitorTeams() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    ReadOnly Property CapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores
    ReadOnly Property PlanTypeInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType
    ReadOnly Property MovesStages() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages
    Property MovesPlanStatusDate() As Date
    Property ProjectedPlanCompletionDate() As Date
    Property GiftAmount() As Decimal
    Property GiftDate() As Date
    ReadOnly Property LeadVolunteerCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' ValidatePlan is a settable flag, separate from the ValidateTemplate argument taken by the
    ''' second CreateMovesPlanTaskForProspect overload.
    ''' </summary>
    Property ValidatePlan() As Boolean
    ReadOnly Property FundraisingGiftOrderLineNumber() As String
    Property ReciprocalIDs() As String
    ReadOnly Property LastFirstName() As String
    ''' <summary>
    ''' Both overloads take the template id and return a Boolean; the second also takes a
    ''' ValidateTemplate flag.
    ''' </summary>
    Overloads Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateId As Long) As Boolean
    Overloads Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateId As Long, ByVal ValidateTemplate As Boolean) As Boolean
    ''' <summary>
    ''' Needs no arguments, unlike PlanExistsForProspect on the plans collection, which takes the
    ''' customer key explicitly.
    ''' </summary>
    Function IsPlanAlreadyAssigned() As Boolean
  End Interface
End Namespace
