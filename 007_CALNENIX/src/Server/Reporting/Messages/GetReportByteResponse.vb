' Answers GetReportByteRequest with the report's content as raw bytes.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetReportByteResponse
    Inherits ReportingResponse

    Public Property FileContent As Byte()
  End Class
End Namespace
