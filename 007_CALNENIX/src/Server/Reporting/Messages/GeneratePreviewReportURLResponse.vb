' Answers GeneratePreviewReportURLRequest with a URL and token, a status message, or the file's
' raw bytes.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GeneratePreviewReportURLResponse
    Inherits ReportingResponse

    Public Property ReportURL As String
    Public Property Token As String
    Public Property StatusMessage As String
    Public Property FileContent As Byte()
  End Class
End Namespace
