Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the Web Intelligence documents of a folder with their columns.
  ''' </summary>
  <Serializable()>
  Public Class GetListOfWebiDocumentsRequest
    Inherits ReportingRequest

    Public Property FolderId As Integer
  End Class
End Namespace
