' Describes one status entry of a reporting job, with its own id, the job id, a timestamp, a
' status code, a description, a log message and add audit fields.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobStatus classes implement.
  ''' </summary>
  Public Interface IReportingJobStatus
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobStatusId() As Long
    Property ReportingJobId() As Long
    Property StatusTimestamp() As Date
    Property StatusCode() As CALNENIX.API.Core.ICode
    Property StatusCodeString() As String
    Property Description() As String
    Property LogMessage() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
  End Interface
End Namespace
