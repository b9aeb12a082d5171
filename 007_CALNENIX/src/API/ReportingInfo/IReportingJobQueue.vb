' Describes a job queue: its name, its active, hold and default flags, an IP address, a job limit
' and audit fields. It also reaches its jobs, the jobs in process, user setups and queue
' collections.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobQueue classes implement.
  ''' </summary>
  Public Interface IReportingJobQueue
    Inherits CALNENIX.API.Core.IBusinessObject
    Property JobQueueName() As String
    Property ActiveFlag() As Boolean
    Property JobsOnHoldFlag() As Boolean
    Property IpAddress() As String
    Property MaxJobsAllowed() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DefaultQueueFlag() As Boolean
    ReadOnly Property ReportingJobs() As CALNENIX.API.ReportingInfo.IReportingJobs
    ReadOnly Property UserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList
    ReadOnly Property JobsInProcess() As CALNENIX.API.ReportingInfo.IReportingJobs
    Property JobQueue() As String
    ''' <summary>
    ''' JobQueues and JobQueueInfo both return IReportingJobQueues, through separate properties.
    ''' </summary>
    ReadOnly Property JobQueues() As CALNENIX.API.ReportingInfo.IReportingJobQueues
    ReadOnly Property JobQueueInfo() As CALNENIX.API.ReportingInfo.IReportingJobQueues
    ''' <summary>
    ''' AdjustPriority names a job by its Long id and takes a direction flag, then reports its
    ''' outcome as a Boolean.
    ''' </summary>
    Function AdjustPriority(ByVal JobID As Long, ByVal IncreasePriority As Boolean) As Boolean
  End Interface
End Namespace
