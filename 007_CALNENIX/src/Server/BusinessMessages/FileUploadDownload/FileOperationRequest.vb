Namespace Server.BusinessMessages.FileUploadDownload
  ''' <summary>
  ''' A file operation on the server's file store. A file is named by its resource type (the root
  ''' folder), a subfolder (may be empty, "\" or "/" separated) and its name. Copy takes the file
  ''' named by the Source properties; Merge moves the files the rows of Resources name (see
  ''' FileOperation.MergeResources).
  ''' </summary>
  <Serializable()>
  Public Class FileOperationRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Operation As FileOperationType
    Public Property ResourceType As UploadResourceType
    Public Property Subfolder As String
    Public Property FileName As String
    Public Property Content As Byte()
    Public Property Overwrite As Boolean
    Public Property SourceResourceType As UploadResourceType
    Public Property SourceSubfolder As String
    Public Property SourceFileName As String
    Public Property Resources As DataTable
  End Class
End Namespace
