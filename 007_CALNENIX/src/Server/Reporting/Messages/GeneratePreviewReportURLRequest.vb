Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for the preview URL or content of a job's report file.
  ''' </summary>
  <Serializable()>
  Public Class GeneratePreviewReportURLRequest
    Inherits ReportingRequest

    Public Property ReportFileName As String
    Public Property TrsJobId As String
    Public Property BOJobId As Integer
    Public Property FileType As String
    Public Property SubmittedBy As String
  End Class
End Namespace
