Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the Web Intelligence documents of a folder.
  ''' </summary>
  <Serializable()>
  Public Class GetListOfWebiDocumentsOnlyRequest
    Inherits ReportingRequest

    Public Property FolderId As Integer
  End Class
End Namespace
