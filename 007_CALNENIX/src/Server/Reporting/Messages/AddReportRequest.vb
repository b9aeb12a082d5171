Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Publishes a report file to the reporting server.
  ''' </summary>
  <Serializable()>
  Public Class AddReportRequest
    Inherits ReportingRequest

    Public Property ApplicationType As String
    Public Property CustomReport As Boolean
    Public Property ReportPathName As String
    Public Property ReportName As String
  End Class
End Namespace
