Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace ThirdPartyInterfaces
  ''' <summary>
  ''' Files kept on the server (images, documents, letters, ...): each call sends a
  ''' FileOperationRequest through the current delivery strategy. Uploads, copies and deletes
  ''' answer a message instead of throwing: "File X has successfully been uploaded." or "... copied."
  ''' on success, "" for a delete; otherwise the reason. Downloads throw an IOOperationException.
  ''' </summary>
  Public NotInheritable Class FileOperation
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Uploads a local file, stored under TargetFileName or else the local file's name.
    ''' </summary>
    Public Shared Function UploadFile(ByVal ResourceType As UploadResourceType, ByVal LocalFilePath As String, ByVal Subfolder As String, ByVal Overwrite As Boolean, Optional ByVal TargetFileName As String = "") As String
      Dim fileName As String = If(String.IsNullOrEmpty(TargetFileName), IO.Path.GetFileName(LocalFilePath.Replace("\"c, IO.Path.DirectorySeparatorChar)), TargetFileName)
      Try
        Send(New FileOperationRequest With {.Operation = FileOperationType.Upload, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = fileName,
                                            .Content = IO.File.ReadAllBytes(LocalFilePath), .Overwrite = Overwrite})
        Return String.Format("File {0} has successfully been uploaded.", fileName)
      Catch ex As Exception
        Return ex.Message
      End Try
    End Function

    Public Shared Function UploadFileAsBytes(ByVal ResourceType As UploadResourceType, ByVal Content As Byte(), ByVal FileName As String, ByVal Subfolder As String, ByVal Overwrite As Boolean) As String
      Try
        Send(New FileOperationRequest With {.Operation = FileOperationType.Upload, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = FileName, .Content = Content, .Overwrite = Overwrite})
        Return String.Format("File {0} has successfully been uploaded.", FileName)
      Catch ex As Exception
        Return ex.Message
      End Try
    End Function

    Public Shared Function CopyFile(ByVal ResourceType As UploadResourceType, ByVal FileName As String, ByVal Subfolder As String, ByVal Overwrite As Boolean,
                                    ByVal SourceResourceType As UploadResourceType, ByVal SourceFileName As String, ByVal SourceSubfolder As String) As String
      Try
        Send(New FileOperationRequest With {.Operation = FileOperationType.Copy, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = FileName, .Overwrite = Overwrite,
                                            .SourceResourceType = SourceResourceType, .SourceFileName = SourceFileName, .SourceSubfolder = SourceSubfolder})
        Return String.Format("File {0} has successfully been copied.", FileName)
      Catch ex As Exception
        Return ex.Message
      End Try
    End Function

    Public Shared Function DeleteFile(ByVal ResourceType As UploadResourceType, ByVal FileName As String, Optional ByVal Subfolder As String = "") As String
      Try
        Send(New FileOperationRequest With {.Operation = FileOperationType.Delete, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = FileName})
        Return String.Empty
      Catch ex As Exception
        Return ex.Message
      End Try
    End Function

    Public Shared Function DownLoadFile(ByVal ResourceType As UploadResourceType, ByVal FileName As String, Optional ByVal Subfolder As String = "") As Byte()
      Return Send(New FileOperationRequest With {.Operation = FileOperationType.Download, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = FileName}).Content
    End Function

    ''' <summary>
    ''' True when the file is in the store; ServerPath is set to where it is (or would be) kept.
    ''' </summary>
    Public Shared Function ResourceFileExist(ByVal ResourceType As UploadResourceType, ByVal FileName As String, ByRef ServerPath As String, Optional ByVal Subfolder As String = "") As Boolean
      Dim response As FileOperationResponse = Send(New FileOperationRequest With {.Operation = FileOperationType.Exists, .ResourceType = ResourceType, .Subfolder = Subfolder, .FileName = FileName})
      ServerPath = response.ServerPath
      Return response.Exists
    End Function

    ''' <summary>
    ''' Deletes each resource; one that fails does not stop the others.
    ''' </summary>
    Public Shared Sub DeleteServerResources(ByVal Resources As List(Of ServerResource))
      For Each resource As ServerResource In Resources
        DeleteFile(resource.ResourceType, resource.FileName, resource.Subfolder)
      Next
    End Sub

    ''' <summary>
    ''' Moves a merged (duplicate) customer's files to the retained customer: each row names the
    ''' upload root folder (UPLOAD_ROOT) and the two customers' folders (DUPLICATE_CUSTOMER_FOLDER,
    ''' RETAIN_CUSTOMER_FOLDER), and optionally one FILE_NAME. Returns the rows with MERGE_STATUS;
    ''' when LogPath is given, those lines are added to that file.
    ''' </summary>
    Public Shared Function MergeResources(ByVal Resources As DataTable, ByVal LogPath As String) As DataTable
      Dim merged As DataTable = Send(New FileOperationRequest With {.Operation = FileOperationType.Merge, .Resources = Resources}).Resources
      If Not String.IsNullOrEmpty(LogPath) Then
        IO.File.AppendAllLines(LogPath, merged.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row("MERGE_STATUS"))))
      End If
      Return merged
    End Function

    Private Shared Function Send(ByVal request As FileOperationRequest) As FileOperationResponse
      Return CType([Global].App.CurrentDeliveryStrategy.ProcessSync(request), FileOperationResponse)
    End Function
  End Class
End Namespace
