Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for the URL of a Web Intelligence report, by id or by name with parameters.
  ''' </summary>
  <Serializable()>
  Public Class GenerateWebiReportURLRequest
    Inherits ReportingRequest

    Public Property ReportId As String
    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
    Public Property MilerelUserId As String
    Public Property MilerelUserPassword As String
  End Class
End Namespace
