' Answers GenerateWebiReportHTMLRequest with the report rendered as one HTML string.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GenerateWebiReportHTMLResponse
    Inherits ReportingResponse

    Public Property ReportHTML As String
  End Class
End Namespace
