Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for the URL of a report, by id or by path, optionally of its latest instance.
  ''' </summary>
  <Serializable()>
  Public Class GenerateReportURLRequest
    Inherits ReportingRequest

    Public Property ReportId As String
    Public Property ReportNameWithPath As String
    Public Property ReportInstance As Boolean
  End Class
End Namespace
