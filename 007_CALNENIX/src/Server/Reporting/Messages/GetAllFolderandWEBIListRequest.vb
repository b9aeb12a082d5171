Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the folders and Web Intelligence documents under a folder.
  ''' </summary>
  <Serializable()>
  Public Class GetAllFolderandWEBIListRequest
    Inherits ReportingRequest

    Public Property FolderId As String
    Public Property FolderName As String
  End Class
End Namespace
