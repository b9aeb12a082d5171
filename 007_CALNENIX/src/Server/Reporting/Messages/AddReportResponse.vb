' Answers an AddReportRequest; it adds no members to ReportingResponse.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class AddReportResponse
    Inherits ReportingResponse
  End Class
End Namespace
