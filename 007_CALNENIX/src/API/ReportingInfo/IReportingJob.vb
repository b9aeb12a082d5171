' Describes one reporting job: its id, application, organization, priority, parent job, desired,
' start and end times, submitter, status, process id and printer. It also exposes child files,
' parameters, statuses and a setup, plus read-only permission checks.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJob classes implement.
  ''' </summary>
  Public Interface IReportingJob
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property JobPriority() As Integer
    ''' <summary>
    ''' ParentJobId is a Long like ReportingJobId, so a job can hold another job's id.
    ''' </summary>
    Property ParentJobId() As Long
    Property DesiredStartTime() As Date
    Property StartTime() As Date
    Property EndTime() As Date
    Property SubmittedBy() As String
    Property StatusCode() As CALNENIX.API.Core.ICode
    Property StatusCodeString() As String
    Property OsProcessId() As Integer
    Property PrinterName() As String
    Property PurgeJobFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Files() As CALNENIX.API.ReportingInfo.IReportingJobFiles
    ''' <summary>
    ''' Parameters and SortedParameters return different types: IReportingJobParameters holds rows
    ''' with settable properties, while IReportingJobParameterViewList holds read-only views that
    ''' also carry a DisplayOrder.
    ''' </summary>
    ReadOnly Property Parameters() As CALNENIX.API.ReportingInfo.IReportingJobParameters
    ReadOnly Property SortedParameters() As CALNENIX.API.ReportingInfo.IReportingJobParameterViewList
    ReadOnly Property Statuses() As CALNENIX.API.ReportingInfo.IReportingJobStatuses
    Property SetupCode() As String
    ReadOnly Property UserSetup() As CALNENIX.API.ReportingInfo.IReportingUserSetup
    ''' <summary>
    ''' The permission and cancel checks are read-only Booleans, and nothing in this interface sets
    ''' them.
    ''' </summary>
    ReadOnly Property HasRunPermission() As Boolean
    ReadOnly Property HasViewPermission() As Boolean
    ReadOnly Property CanCancelJob() As Boolean
    Property JobQueue() As CALNENIX.API.Core.ICode
    Property JobQueueString() As String
  End Interface
End Namespace
