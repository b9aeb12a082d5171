' Describes one volunteer's assignment to a job in a volunteer event, with status, schedule id,
' fulfilled percentage, weekday flags and scores. Ids link it to the event, the event job and the
' customer pair, and the read-only JobInfo, EventInfo and CustomerInfo objects sit beside those
' ids.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerJobAssignment classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerJobAssignment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property VolCustomerJobAssignmentId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property VolEventId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AssignmentStatusCode() As CALNENIX.API.Core.ICode
    Property AssignmentStatusCodeString() As String
    ''' <summary>
    ''' Only the DateTime form of the status date is settable; the String form is read-only.
    ''' </summary>
    ReadOnly Property AssignmentStatusDateString() As String
    Property AssignmentStatusDate() As DateTime
    ''' <summary>
    ''' The Decimal percentage has no range fixed by this interface.
    ''' </summary>
    Property FulfillingJobPercentage() As Decimal
    Property JobScheduleId() As Long
    Property JobAssignmentComments() As String
    Property AttendanceScoreCode() As CALNENIX.API.Core.ICode
    Property AttendanceScoreCodeString() As String
    Property JobPerformanceScoreCode() As CALNENIX.API.Core.ICode
    Property JobPerformanceScoreCodeString() As String
    Property EvaluationComments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property JobInfo() As CALNENIX.API.VolunteerInfo.IVolunteerEventJob
    ''' <summary>
    ''' JobCode is a plain String here, while ICustomerVolunteerJobHoursWorked declares its JobCode
    ''' as ICode.
    ''' </summary>
    Property JobCode() As String
    ReadOnly Property EventInfo() As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    ''' <summary>
    ''' There are seven day flags from Monday to Sunday, with no AM/PM split unlike
    ''' ICustomerVolunteer's availability.
    ''' </summary>
    Property MondayFlag() As Boolean
    Property TuesdayFlag() As Boolean
    Property WednesdayFlag() As Boolean
    Property ThursdayFlag() As Boolean
    Property FridayFlag() As Boolean
    Property SaturdayFlag() As Boolean
    Property SundayFlag() As Boolean
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerLabelName() As String
    Property VolunteerEventJobId() As Long
    ''' <summary>
    ''' The employer id pair is read-only, so it cannot be set through the assignment.
    ''' </summary>
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
  End Interface
End Namespace
