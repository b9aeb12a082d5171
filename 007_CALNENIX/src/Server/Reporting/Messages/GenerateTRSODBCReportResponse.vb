' Answers GenerateTRSODBCReportRequest; the missing and all parameters each come back as one
' string.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GenerateTRSODBCReportResponse
    Inherits ReportingResponse

    Public Property MissingParameters As String
    Public Property AllParameters As String
  End Class
End Namespace
