' Answers GenerateReportURLRequest with the URL, the report's kind and its last run time as text.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GenerateReportURLResponse
    Inherits ReportingResponse

    Public Property ReportURL As String
    Public Property ReportKind As String
    Public Property LastRunDateTime As String
  End Class
End Namespace
