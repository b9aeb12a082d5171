Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks the reporting server for the URL of an online report.
  ''' </summary>
  <Serializable()>
  Public Class OnlineReportRequest
    Inherits ReportingRequest

    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
  End Class
End Namespace
