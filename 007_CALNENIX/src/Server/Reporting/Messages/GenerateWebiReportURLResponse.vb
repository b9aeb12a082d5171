' Answers GenerateWebiReportURLRequest with the report's URL as one string.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GenerateWebiReportURLResponse
    Inherits ReportingResponse

    Public Property ReportURL As String
  End Class
End Namespace
