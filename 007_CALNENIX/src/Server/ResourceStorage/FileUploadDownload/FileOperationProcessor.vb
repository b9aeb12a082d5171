Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace Server.ResourceStorage.FileUploadDownload
  ''' <summary>
  ''' The server's file store: files live under the folder the setting FileUploadDownload.Folder
  ''' names, in a folder per resource type (the type's name, or the value of the setting
  ''' FileUploadDownload.&lt;type&gt; when given), then the subfolder, e.g.
  ''' &lt;FileUploadDownload Folder="/srv/calnenix/files" AwardNominationSupportingDoc="AwardNomineeAttachments"/&gt;.
  ''' A name that leads outside the store, an upload without Overwrite onto an existing file and a
  ''' missing file to download or copy fail with an IOOperationException carrying the reason.
  ''' </summary>
  Public Class FileOperationProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As FileOperationRequest = CType(message, FileOperationRequest)
      Dim response As New FileOperationResponse
      Try
        Dim file As String = Nothing
        If request.Operation <> FileOperationType.Merge Then file = StorePath(TypeFolder(request.ResourceType), request.Subfolder, request.FileName)
        Select Case request.Operation
          Case FileOperationType.Upload
            Write(file, request.Content, request.Overwrite)
          Case FileOperationType.Download
            response.Content = IO.File.ReadAllBytes(file)
          Case FileOperationType.Delete
            IO.File.Delete(file)
          Case FileOperationType.Exists
            response.Exists = IO.File.Exists(file)
            response.ServerPath = file
          Case FileOperationType.Copy
            Write(file, IO.File.ReadAllBytes(StorePath(TypeFolder(request.SourceResourceType), request.SourceSubfolder, request.SourceFileName)), request.Overwrite)
          Case FileOperationType.Merge
            response.Resources = Merge(request.Resources)
        End Select
      Catch ex As IOOperationException
        Throw
      Catch ex As Exception
        Throw New IOOperationException(ex.Message, ex)
      End Try
      Return response
    End Function

    Private Shared Sub Write(file As String, content As Byte(), overwrite As Boolean)
      If IO.File.Exists(file) AndAlso Not overwrite Then Throw New IOOperationException("File " & IO.Path.GetFileName(file) & " already exists on the server.")
      IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
      IO.File.WriteAllBytes(file, If(content, New Byte() {}))
    End Sub

    ''' <summary>
    ''' For each row, moves the files of folder UPLOAD_ROOT/DUPLICATE_CUSTOMER_FOLDER (only FILE_NAME
    ''' when the table has that column) into UPLOAD_ROOT/RETAIN_CUSTOMER_FOLDER, leaving a file that
    ''' already exists there in place; MERGE_STATUS tells what was done.
    ''' </summary>
    Private Shared Function Merge(resources As DataTable) As DataTable
      If Not resources.Columns.Contains("MERGE_STATUS") Then resources.Columns.Add("MERGE_STATUS", GetType(String))
      For Each row As DataRow In resources.Rows
        Try
          Dim source As String = StorePath(CStr(row("UPLOAD_ROOT")), CStr(row("DUPLICATE_CUSTOMER_FOLDER")), "")
          Dim target As String = StorePath(CStr(row("UPLOAD_ROOT")), CStr(row("RETAIN_CUSTOMER_FOLDER")), "")
          Dim files As String() = If(IO.Directory.Exists(source), IO.Directory.GetFiles(source), New String() {})
          If resources.Columns.Contains("FILE_NAME") Then files = files.Where(Function(f) IO.Path.GetFileName(f) = CStr(row("FILE_NAME"))).ToArray()
          Dim moved As Integer, kept As Integer
          For Each file As String In files
            Dim destination As String = IO.Path.Combine(target, IO.Path.GetFileName(file))
            If IO.File.Exists(destination) Then
              kept += 1
            Else
              IO.Directory.CreateDirectory(target)
              IO.File.Move(file, destination)
              moved += 1
            End If
          Next
          row("MERGE_STATUS") = String.Format("{0} file(s) moved from {1} to {2}, {3} left in place.", moved, row("DUPLICATE_CUSTOMER_FOLDER"), row("RETAIN_CUSTOMER_FOLDER"), kept)
        Catch ex As Exception
          row("MERGE_STATUS") = ex.Message
        End Try
      Next
      Return resources
    End Function

    Private Shared Function TypeFolder(resourceType As UploadResourceType) As String
      Dim configured As String = Configuration.Manager.Instance.GetValue("FileUploadDownload." & resourceType.ToString())
      Return If(String.IsNullOrEmpty(configured), resourceType.ToString(), configured)
    End Function

    ''' <summary>The full path of a file (or, with an empty name, a folder) in the store.</summary>
    Private Shared Function StorePath(typeFolder As String, subfolder As String, fileName As String) As String
      Dim root As String = Configuration.Manager.Instance.GetValue("FileUploadDownload.Folder")
      If String.IsNullOrEmpty(root) Then Throw New IOOperationException("No folder is configured for uploaded files (FileUploadDownload.Folder).")
      root = IO.Path.GetFullPath(root)
      Dim parts As New List(Of String) From {root, typeFolder}
      parts.AddRange(If(subfolder, "").Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries))
      If Not String.IsNullOrEmpty(fileName) Then parts.Add(fileName)
      Dim full As String = IO.Path.GetFullPath(IO.Path.Combine(parts.ToArray()))
      If Not full.StartsWith(root & IO.Path.DirectorySeparatorChar) Then Throw New IOOperationException("The file name leads outside the server's file store.")
      Return full
    End Function
  End Class
End Namespace
