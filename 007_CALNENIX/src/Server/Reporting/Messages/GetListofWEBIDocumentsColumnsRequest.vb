Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the columns of a Web Intelligence document.
  ''' </summary>
  <Serializable()>
  Public Class GetListofWEBIDocumentsColumnsRequest
    Inherits ReportingRequest

    Public Property ReportNames As String
    Public Property ReportId As Integer
  End Class
End Namespace
