Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the reports of a type.
  ''' </summary>
  <Serializable()>
  Public Class GetReportsListRequest
    Inherits ReportingRequest

    Public Property ReportType As String
  End Class
End Namespace
