Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for a PDF of the current report to send by email or fax.
  ''' </summary>
  <Serializable()>
  Public Class GeneratePDFStreamForEmailFaxRequest
    Inherits ReportingRequest

    Public Property CurrentReportURL As String
  End Class
End Namespace
