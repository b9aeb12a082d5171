Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Runs a report for a job, logging to the given log file.
  ''' </summary>
  <Serializable()>
  Public Class GenerateTRSODBCReportRequest
    Inherits ReportingRequest

    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
    Public Property JobID As String
    Public Property LogFileHandler As Integer
    Public Property LogFileNamewithId As String
  End Class
End Namespace
