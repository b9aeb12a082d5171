' Describes one block of hours a volunteer worked. It is linked by VolCustomerJobAssignmentId and
' VolEventId and bounded by StartDate and EndDate.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerJobHoursWorked classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerJobHoursWorked
    Inherits CALNENIX.API.Core.IBusinessObject
    Property VolCustomerJobHoursId() As Long
    Property VolCustomerJobAssignmentId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property VolEventId() As Long
    Property EventCode() As CALNENIX.API.Core.ICode
    Property EventSubcode() As CALNENIX.API.Core.ICode
    Property JobCode() As CALNENIX.API.Core.ICode
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property StartDate() As Date
    Property EndDate() As Date
    ''' <summary>
    ''' TotalHours is settable on its own, so this interface lets it be set independently of the
    ''' StartDate to EndDate span.
    ''' </summary>
    Property TotalHours() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
