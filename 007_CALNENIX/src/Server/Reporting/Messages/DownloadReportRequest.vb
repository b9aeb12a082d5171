Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks the reporting server for a report's content to save as a file.
  ''' </summary>
  <Serializable()>
  Public Class DownloadReportRequest
    Inherits ReportingRequest

    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
  End Class
End Namespace
