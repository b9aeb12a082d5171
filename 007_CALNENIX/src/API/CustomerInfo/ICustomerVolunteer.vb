' Describes one volunteer record tied to a customer, holding scalar fields, coded values, weekly
' availability, audit stamps and read-only child collections. Each ICode property is paired with a
' String property of the same name plus the suffix String. CreateVolunteerManagerRelationship is
' the only method declared here.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteer classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId form the same id pair that ICustomers.Fill takes.
    ''' SubCustomerId is an Integer, so an unset value reads as 0 rather than Nothing.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Date is a value type, so none of these dates can hold Nothing. Assigning Nothing stores
    ''' Date.MinValue instead.
    ''' </summary>
    Property InterviewDate() As Date
    Property ApplicationDate() As Date
    Property VolunteerTypeCode() As CALNENIX.API.Core.ICode
    Property VolunteerTypeCodeString() As String
    Property VolunteerClassCode() As CALNENIX.API.Core.ICode
    Property VolunteerClassCodeString() As String
    Property VolunteerReasonCode() As CALNENIX.API.Core.ICode
    Property VolunteerReasonCodeString() As String
    Property SecurityLevelCode() As CALNENIX.API.Core.ICode
    Property SecurityLevelCodeString() As String
    Property VolunteerLevelCode() As CALNENIX.API.Core.ICode
    Property VolunteerLevelCodeString() As String
    Property VolunteerLevelDate() As Date
    Property VolunteerStatusCode() As CALNENIX.API.Core.ICode
    Property VolunteerStatusCodeString() As String
    Property VolunteerStatusDate() As Date
    Property TerminationReasonCode() As CALNENIX.API.Core.ICode
    Property TerminationReasonCodeString() As String
    Property BestCallTimeCode() As CALNENIX.API.Core.ICode
    Property BestCallTimeCodeString() As String
    Property VolunteerExperienceCode() As CALNENIX.API.Core.ICode
    Property VolunteerExperienceCodeString() As String
    Property ExperienceUpdateDate() As Date
    Property VolunteerAvailabilityCode() As CALNENIX.API.Core.ICode
    Property VolunteerAvailabilityCodeString() As String
    ''' <summary>
    ''' Fourteen Boolean flags give an AM and a PM slot for each day from Monday to Sunday. Each
    ''' flag defaults to False.
    ''' </summary>
    Property AvailableMondayAmFlag() As Boolean
    Property AvailableMondayPmFlag() As Boolean
    Property AvailableTuesdayAmFlag() As Boolean
    Property AvailableTuesdayPmFlag() As Boolean
    Property AvailableWednesdayAmFlag() As Boolean
    Property AvailableWednesdayPmFlag() As Boolean
    Property AvailableThursdayAmFlag() As Boolean
    Property AvailableThursdayPmFlag() As Boolean
    Property AvailableFridayAmFlag() As Boolean
    Property AvailableFridayPmFlag() As Boolean
    Property AvailableSaturdayAmFlag() As Boolean
    Property AvailableSaturdayPmFlag() As Boolean
    Property AvailableSundayAmFlag() As Boolean
    Property AvailableSundayPmFlag() As Boolean
    ''' <summary>
    ''' Only this id pair can be written for the recruiter, because RecruitedBy below has no setter.
    ''' </summary>
    Property RecruitedByMasterCustomerId() As String
    Property RecruitedBySubCustomerId() As Integer
    Property DriversLicenseNumber() As String
    Property PreferredVolunteerLocation() As String
    Property LocationNotPreferred() As String
    Property VolunteerInitialBeginDate() As Date
    ''' <summary>
    ''' Hour totals are Decimal, so a value such as 2.5 hours is held exactly.
    ''' </summary>
    Property LifetimeVolunteerHours() As Decimal
    Property AnnualVolunteerHours() As Decimal
    Property VolunteerHoursUpdateDate() As Date
    Property LastVolunteerDate() As Date
    Property HighestAnnualRecognitionCode() As CALNENIX.API.Core.ICode
    Property HighestAnnualRecognitionCodeString() As String
    Property AnnualRecognitionAwardDate() As Date
    Property HighestLifetimeRecognitionCode() As CALNENIX.API.Core.ICode
    Property HighestLifetimeRecognitionCodeString() As String
    Property LifetimeRecognitionAwardDate() As Date
    Property CreationSourceCode() As CALNENIX.API.Core.ICode
    Property CreationSourceCodeString() As String
    Property PermissionLevelCode() As CALNENIX.API.Core.ICode
    Property PermissionLevelCodeString() As String
    Property Comments() As String
    ''' <summary>
    ''' The audit fields and ConcurrencyId have getters only, so code holding this interface cannot
    ''' set them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Each child collection is a read-only property. Callers use the collection that is returned
    ''' but cannot replace it.
    ''' </summary>
    ReadOnly Property JobAssignments() As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignments
    ReadOnly Property QualifActivities() As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities
    ReadOnly Property References() As CALNENIX.API.CustomerInfo.ICustomerVolunteerReferences
    ReadOnly Property ServiceHistories() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories
    ReadOnly Property Skills() As CALNENIX.API.CustomerInfo.ICustomerVolunteerSkills
    ReadOnly Property Interests() As CALNENIX.API.CustomerInfo.ICustomerVolunteerInterests
    ReadOnly Property RecruitedBy() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ManagerName() As String
    ReadOnly Property VolunteerCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property DriversLicenseStateCode() As CALNENIX.API.Core.ICode
    Property DriversLicenseStateCodeString() As String
    Property DriversLicenseExpirationDate() As Date
    Property TerminationDate() As Date
    Property TerminationComments() As String
    ReadOnly Property Evaluations() As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations
    ReadOnly Property VolunteerJobAssignments() As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentViewList
    ''' <summary>
    ''' Takes the manager's id pair and reports a Boolean. VB passes both parameters ByVal by
    ''' default, so the caller's variables are not changed.
    ''' </summary>
    Function CreateVolunteerManagerRelationship(ManagerMasterCustomerId As String, ManagerSubCustomerId As Integer) As Boolean
  End Interface
End Namespace
