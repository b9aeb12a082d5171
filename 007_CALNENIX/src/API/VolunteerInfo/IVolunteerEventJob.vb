' Declares one job within a volunteer event. It links back to the event by VolunteerEventId and
' has its own schedule, day-of-week flags, staffing counts, contact, location, hours rules and
' rate. Assignment goes through the two AssignVolunteer overloads, each of which returns a
' Boolean. Read-only collections expose the current assignments and the customers not yet
' assigned.
Namespace API.VolunteerInfo
  ''' <summary>
  ''' The members that the VolunteerEventJob classes implement.
  ''' </summary>
  Public Interface IVolunteerEventJob
    Inherits CALNENIX.API.Core.IBusinessObject
    Property VolunteerEventJobId() As Long
    Property VolunteerEventId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property JobDescription() As String
    ''' <summary>
    ''' These codes are ICode properties with no String counterparts, unlike those on
    ''' IVolunteerEvent.
    ''' </summary>
    Property JobRecurrenceCode() As CALNENIX.API.Core.ICode
    Property ScheduleTypeCode() As CALNENIX.API.Core.ICode
    Property JobCategoryCode() As CALNENIX.API.Core.ICode
    Property JobStartDate() As Date
    Property JobEndDate() As Date
    Property SecurityLevelCode() As CALNENIX.API.Core.ICode
    Property VolunteerLevelCode() As CALNENIX.API.Core.ICode
    Property HourlyRate() As Decimal
    ''' <summary>
    ''' The four quantity properties are all writable Longs, and the interface does not enforce any
    ''' relation among them.
    ''' </summary>
    Property VolunteersQuantity() As Long
    Property VolunteersAssignedQuantity() As Long
    Property VolunteersConfirmedQuantity() As Long
    Property VolunteersUnassignedQuantity() As Long
    ''' <summary>
    ''' The contact is a String master id and an Integer sub id, with the phone and email held as
    ''' separate Strings.
    ''' </summary>
    Property PrimaryContactMasterCustomer() As String
    Property PrimaryContactSubCustomer() As Integer
    Property PrimaryContactPhone() As String
    Property PrimaryContactEmail() As String
    Property JobLocation() As String
    Property JobLocationAddr() As String
    Property JobCity() As String
    ''' <summary>
    ''' JobCountryCode is a plain String, while JobStateCode is declared below as an ICode.
    ''' </summary>
    Property JobCountryCode() As String
    Property AssignmentPermissionCode() As CALNENIX.API.Core.ICode
    Property PublishToWebFlag() As Boolean
    Property IncludeInScheduleFlag() As Boolean
    Property CheckForScheduleConflictsFlag() As Boolean
    Property RequiredMinimumHours() As Decimal
    Property UpdateHoursWorkedFlag() As Boolean
    Property DefaultDailyHoursQuantity() As Decimal
    Property UpdateHoursRuleCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' There is one writable Boolean for each weekday, Monday through Sunday.
    ''' </summary>
    Property MondayFlag() As Boolean
    Property TuesdayFlag() As Boolean
    Property WednesdayFlag() As Boolean
    Property ThursdayFlag() As Boolean
    Property FridayFlag() As Boolean
    Property SaturdayFlag() As Boolean
    Property SundayFlag() As Boolean
    Property JobCode() As String
    Property JobStateCode() As CALNENIX.API.Core.ICode
    Property EventCode() As String
    Property EventSubCode() As String
    ''' <summary>
    ''' All three links are read-only, and EventInfo returns the parent IVolunteerEvent.
    ''' </summary>
    ReadOnly Property UnassignedVolunteers() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property JobAssignments() As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignments
    ReadOnly Property EventInfo() As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ''' <summary>
    ''' Assigns one customer, given by master id and sub id, with an assignment status String, and
    ''' reports success as a Boolean.
    ''' </summary>
    Overloads Function AssignVolunteer(MasterCustomerId As String, SubCustomerId As Integer, AssignmentStatus As String) As Boolean
    ''' <summary>
    ''' This overload takes a String array instead of a single customer. Its format is not defined
    ''' by the interface.
    ''' </summary>
    Overloads Function AssignVolunteer(Volunteers() As String, AssignmentStatus As String) As Boolean
  End Interface
End Namespace
