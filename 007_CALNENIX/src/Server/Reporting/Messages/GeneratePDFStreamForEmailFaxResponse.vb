' Answers GeneratePDFStreamForEmailFaxRequest with the PDF's URL and a token beside it.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GeneratePDFStreamForEmailFaxResponse
    Inherits ReportingResponse

    Public Property PdfURL As String
    Public Property Token As String
  End Class
End Namespace
