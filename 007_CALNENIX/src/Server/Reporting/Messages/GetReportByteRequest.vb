Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks the reporting server for a report's content.
  ''' </summary>
  <Serializable()>
  Public Class GetReportByteRequest
    Inherits ReportingRequest

    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
  End Class
End Namespace
