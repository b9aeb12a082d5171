' Declares a report setup for an application, organization and unit: description, priority, parent
' setup, flags and audit fields, plus read-only child collections for jobs, files, parameters and
' schedules. ApplicationInfo gives the application the setup belongs to.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserSetup classes implement.
  ''' </summary>
  Public Interface IReportingUserSetup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property HelpText() As String
    Property JobPriority() As Int32
    ''' <summary>
    ''' ParentSetupCode and ParentSetupCodeString expose one value in two forms, and both are
    ''' writable; JobQueue, PrinterName and ParentApplication follow the same pairing below, so a
    ''' change to one form should be checked against the other.
    ''' </summary>
    Property ParentSetupCode() As CALNENIX.API.Core.ICode
    Property ParentSetupCodeString() As String
    Property LinkActiveFlag() As Boolean
    Property AllowNextJobFlag() As Boolean
    Property PublicFlag() As Boolean
    Property PurgeJobFlag() As Boolean
    Property DefaultFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' The child collections are read-only properties, so callers cannot assign a different
    ''' collection.
    ''' </summary>
    ReadOnly Property Jobs() As CALNENIX.API.ReportingInfo.IReportingJobs
    ReadOnly Property Files() As CALNENIX.API.ReportingInfo.IReportingUserFiles
    ReadOnly Property Parameters() As CALNENIX.API.ReportingInfo.IReportingUserParameters
    ReadOnly Property ScheduleSetupList() As CALNENIX.API.ReportingInfo.IReportingScheduleSetupList
    Property SetupCode() As String
    ReadOnly Property ApplicationInfo() As CALNENIX.API.ReportingInfo.IReportingApplication
    Property JobQueue() As CALNENIX.API.Core.ICode
    Property JobQueueString() As String
    Property PrinterName() As CALNENIX.API.Core.ICode
    Property PrinterNameString() As String
    Property ParentApplication() As CALNENIX.API.Core.ICode
    Property ParentApplicationString() As String
  End Interface
End Namespace
