' Answers an OnlineReportRequest, adding the report's URL beside the inherited Status.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class OnlineReportResponse
    Inherits ReportingResponse

    Public Property ReportURL As String
  End Class
End Namespace
