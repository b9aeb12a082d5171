Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for a Web Intelligence report as HTML, run as the given user.
  ''' </summary>
  <Serializable()>
  Public Class GenerateWebiReportHTMLRequest
    Inherits ReportingRequest

    Public Property ReportName As String
    Public Property ReportParams As Specialized.NameValueCollection
    Public Property MilerelUserId As String
    Public Property MilerelUserPassword As String
  End Class
End Namespace
