Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobs classes implement.
  ''' </summary>
  Public Interface IReportingJobs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal ReportingJobId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJob) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJob
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJob
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJob)
    Function IsJobCancelRequested(ByVal Application As String, ByVal lngJobId As Long) As Boolean
    Function CreateJob(ByVal Application As String, ByVal SetupCode As String, ByVal JobStatus As String, ByVal SetupDesc As String, Optional ByVal JobPriority As Integer = 0, Optional ByVal JobQueue As String = "", Optional ByVal Printer As String = "", Optional ByVal DesiredStartTime As String = "", Optional ByVal ParentJobId As Long = 0L, Optional ByVal UserSetup As CALNENIX.API.ReportingInfo.IReportingUserSetup = Nothing) As CALNENIX.API.ReportingInfo.IReportingJob
    Function CancelJob(ByVal Application As String, ByVal lngJobId As Long) As Boolean
    Function ReSubmitJob(ByVal Application As String, ByVal JobId As Long) As Long
    Function ReleaseHold(ByVal Application As String, ByVal JobId As Long) As Boolean
    Function AlreadyRunning(ByVal Application As String, Optional ByVal DesiredStartTime As String = "") As Boolean
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJob
  End Interface
End Namespace
