' Describes one volunteer job assignment for a customer. It carries the assignment, event and job
' ids and the event, job, category, status and volunteer level codes. It also has the job
' location, start and end dates, one flag per weekday, the fulfilling percentage and organization
' keys.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerJobAssignmentView classes implement.
  ''' </summary>
  Public Interface ICustomerJobAssignmentView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property VolCustomerJobAssignmentId() As Long
    ''' <summary>
    ''' Each code is offered both as an ICode object and as its String form.
    ''' </summary>
    ReadOnly Property EventCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventCodeString() As String
    ReadOnly Property JobCode() As CALNENIX.API.Core.ICode
    ReadOnly Property JobCodeString() As String
    ReadOnly Property JobCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property JobCategoryCodeString() As String
    ReadOnly Property JobLocation() As String
    ReadOnly Property AssignmentStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AssignmentStatusCodeString() As String
    ReadOnly Property JobStartDate() As Date
    ReadOnly Property JobEndDate() As Date
    ReadOnly Property EventDescription() As String
    ReadOnly Property AssignmentStatusDescription() As String
    ReadOnly Property JobDescription() As String
    ''' <summary>
    ''' There are seven separate day flags, Monday through Sunday, with no combined schedule value
    ''' in this interface.
    ''' </summary>
    ReadOnly Property MondayFlag() As Boolean
    ReadOnly Property TuesdayFlag() As Boolean
    ReadOnly Property WednesdayFlag() As Boolean
    ReadOnly Property ThursdayFlag() As Boolean
    ReadOnly Property FridayFlag() As Boolean
    ReadOnly Property SaturdayFlag() As Boolean
    ReadOnly Property SundayFlag() As Boolean
    ReadOnly Property FulfillingJobPercentage() As Decimal
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property VolEventId() As Long
    ReadOnly Property VolunteerLevelCode() As CALNENIX.API.Core.ICode
    ReadOnly Property VolunteerLevelCodeString() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' JobAssignmentComments is the only member here that callers can set; every other member is
    ''' read-only.
    ''' </summary>
    Property JobAssignmentComments() As String
    ReadOnly Property VolunteerEventJobId() As Long
  End Interface
End Namespace
