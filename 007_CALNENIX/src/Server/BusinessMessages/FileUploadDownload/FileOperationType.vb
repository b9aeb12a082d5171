Namespace Server.BusinessMessages.FileUploadDownload
  ''' <summary>
  ''' What a FileOperationRequest asks of the server's file store.
  ''' </summary>
  Public Enum FileOperationType
    Upload
    Download
    Delete
    Exists
    Copy
    Merge
  End Enum
End Namespace
