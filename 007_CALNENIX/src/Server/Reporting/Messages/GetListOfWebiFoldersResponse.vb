' Answers GetListOfWebiFoldersRequest with the folders in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetListOfWebiFoldersResponse
    Inherits ReportingResponse

    Public Property FolderListing As DataSet
  End Class
End Namespace
