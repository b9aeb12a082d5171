' Defines the contract for a fundraising customer record: scalar fields, paired code properties
' given both as ICode and as String, and read-only members that return related collections such as
' goals, solicitor teams, credits and capability scores. The customer is identified by a String
' master id plus an Integer sub id, and the same pairing identifies solicitors and lead volunteers
' in the method parameters. The moves plan operations report only a Boolean, and three Get
' functions return untyped DataSets. Because the interface inherits IBusinessObject, every
' implementer also carries that base contract. No call order is fixed here, so any sequencing
' belongs to the implementing classes.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomer classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' IncomeRangeCode and IncomeRangeCodeString are both writable. Nothing in the interface ties
    ''' the ICode form to the String form, so whether setting one updates the other is up to the
    ''' implementer. The same holds for every other Code and CodeString pair below.
    ''' </summary>
    Property IncomeRangeCode() As CALNENIX.API.Core.ICode
    Property IncomeRangeCodeString() As String
    ''' <summary>
    ''' Date is a value type and cannot hold Nothing, so assigning Nothing stores Date.MinValue
    ''' (1/1/0001). Callers checking for an unset date must compare against that value.
    ''' </summary>
    Property IncomeUpdateDate() As Date
    Property IncomeSourceCode() As CALNENIX.API.Core.ICode
    Property IncomeSourceCodeString() As String
    ''' <summary>
    ''' Decimal keeps base-10 amounts exact, so 0.10 plus 0.20 is exactly 0.30 here, unlike with
    ''' Double.
    ''' </summary>
    Property YearlyGivingEstimate() As Decimal
    Property AcknowledgementName() As String
    Property AccountManager() As String
    Property DonorClassCode() As CALNENIX.API.Core.ICode
    Property DonorClassCodeString() As String
    Property SpouseName() As String
    Property SpouseBirthday() As Date
    Property ChildrenNames() As String
    Property Comments() As String
    Property FoundationFlag() As Boolean
    ''' <summary>
    ''' FundRaisingMatchingFlag is read-only, while the matching percent and limits around it are
    ''' writable. Callers therefore cannot set the flag directly through this interface.
    ''' </summary>
    ReadOnly Property FundRaisingMatchingFlag() As Boolean
    Property FundRaisingMatchingPercent() As Decimal
    Property FundRaisingMatchingLimit() As Decimal
    ''' <summary>
    ''' The audit members from AddedBy through ConcurrencyId have no setters, so callers can read
    ''' them but never assign them through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property FundRaisingYearlyMatchingLimit() As Decimal
    ''' <summary>
    ''' Most object-typed members are read-only, so callers change related records through the
    ''' returned objects rather than by replacing them. FundRaisingSolicitor is the writable
    ''' exception.
    ''' </summary>
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property DonorGivingStatusCode() As CALNENIX.API.Core.ICode
    Property DonorGivingStatusCodeString() As String
    Property AnonymousFlag() As Boolean
    Property DonorGivingClassCode() As CALNENIX.API.Core.ICode
    Property DonorGivingClassCodeString() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AppealActivityDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property FundRaisingProspectsAppealViewList() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList
    ReadOnly Property CustomerEmployeeViewList() As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyViewList
    ReadOnly Property FundRaisingCreditsInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property FundRaisingCustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions
    ReadOnly Property Goals() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals
    ReadOnly Property Solicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    Property ExternalWealthDate() As Date
    Property ExternalWealthCode() As CALNENIX.API.Core.ICode
    Property ExternalWealthCodeString() As String
    ReadOnly Property FundRaisingProspectMovesPlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans
    ''' <summary>
    ''' MovePlans has the same type as FundRaisingProspectMovesPlans. The interface does not say
    ''' whether the two return the same collection.
    ''' </summary>
    ReadOnly Property MovePlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans
    ''' <summary>
    ''' The template is chosen by a Long id. The solicitor and the lead volunteer are each given as
    ''' a String master id plus an Integer sub id. No plan object is returned, so the Boolean is the
    ''' only outcome the caller sees.
    ''' </summary>
    Function CreateMovesPlanForProspectFromTemplate(ByVal TemplateID As Long, ByVal SolicitorMasterId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterID As String, ByVal LeadVolunteerSubID As Integer, ByVal PriorityRatingCode As String) As Boolean
    ''' <summary>
    ''' Takes no arguments, so any data it records must come from state the object already holds.
    ''' </summary>
    Sub CreateSolicitorCustomerTeamRecord()
    ''' <summary>
    ''' Mirrors the template method, except that a String plan type takes the place of the template
    ''' id. The other parameters and the Boolean result have the same shape.
    ''' </summary>
    Function CreateAdHocMovesPlan(ByVal MovesPlanType As String, ByVal SolicitorMasterCustomerId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterID As String, ByVal LeadVolunteerSubID As Integer, ByVal PriorityRatingCode As String) As Boolean
    ''' <summary>
    ''' These three functions return untyped DataSets, so callers must know which table and column
    ''' names the implementer fills. Nothing here fixes that schema.
    ''' </summary>
    Function GetInvolvementData() As DataSet
    Function GetRecentDonorActivities() As DataSet
    Function GetRecentDonationOrders() As DataSet
    Property SolicitorMasterCustomerId() As String
    Property SolicitorSubCustomerId() As Integer
    ReadOnly Property InterestAreas() As CALNENIX.API.CustomerInfo.ICustomerDemographics
    Property FundRaisingSolicitor() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor
    ReadOnly Property TotalSoftCredits() As Decimal
    ReadOnly Property TotalHardCredits() As Decimal
    ReadOnly Property FundRaisingCapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores
    ReadOnly Property FundingInterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests
    ReadOnly Property FundingDisinterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests
    ReadOnly Property CurrentCapabilityScore() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore
    ''' <summary>
    ''' CapabilityScores has the same type as FundRaisingCapabilityScores, while
    ''' CurrentCapabilityScore returns a single score.
    ''' </summary>
    ReadOnly Property CapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores
    ReadOnly Property HasPendingMovesPlan() As Boolean
    ReadOnly Property FundRaisingMatchingGiftOrderViewList() As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList
    ReadOnly Property Salutations() As CALNENIX.API.CustomerInfo.ICustomerSalutations
    ReadOnly Property FundRaisingPlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings
    ReadOnly Property FundRaisingProposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals
    ReadOnly Property CustomerFundRaisingMatchingGiftPlans() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans
    ReadOnly Property RelationshipCount() As Integer
    ReadOnly Property DisplayConstituentImage() As String
    ReadOnly Property HeaderResourcesPath() As String
    ReadOnly Property ApplicationImagesURL() As String
    ReadOnly Property CustomerComments() As CALNENIX.API.CustomerInfo.ICustomerComments
    ReadOnly Property CustomerHeaderHelper() As CALNENIX.API.Core.ICustomerHeaderHelper
  End Interface
End Namespace
