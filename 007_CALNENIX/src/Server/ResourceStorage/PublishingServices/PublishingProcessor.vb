' Dispatches on message type: an upload writes one file, a download reads screen parts back, and
' any other message is treated as a listing request, so a message of a different type makes the
' final CType throw. ScreenFile builds every path from Root, the source name and the screen name
' with its extension replaced by the file type, so an upload and a later download of the same
' screen and type meet at one file.
Imports System.Security.Cryptography
Imports CALNENIX.Server.BusinessMessages.PublishingServices
Imports CALNENIX.Enumerations.Configuration

Namespace Server.ResourceStorage.PublishingServices
  ''' <summary>
  ''' Keeps published screens as files under the folder the setting PublishingServices.Folder
  ''' names (e.g. &lt;PublishingServices Folder="/srv/calnenix/screens"/&gt;), one subfolder per
  ''' publishing source: &lt;Folder&gt;/WebScreen/Member.XML. An upload without Overwrite fails on
  ''' an existing file. A download answers the parts that exist (a WebDll source its .dll). The
  ''' published screens form the Application configuration layer; a listing of another layer is
  ''' empty. The listing (table Screens: ScreenName, FileType, Hashsum) gives each file's SHA-1 in
  ''' hex when IncludeHashsum is set.
  ''' </summary>
  Public Class PublishingProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim upload As ScreenUploadRequest = TryCast(message, ScreenUploadRequest)
      If upload IsNot Nothing Then
        Dim file As String = ScreenFile(upload.PublishingSource, upload.ScreenName, upload.FileType.ToString())
        If IO.File.Exists(file) AndAlso Not upload.Overwrite Then Throw New IO.IOException("Screen " & IO.Path.GetFileName(file) & " is already published.")
        ' Creates the source's subfolder on the first upload; an existing folder is left as it is.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file, upload.Content)
        Return New ScreenUploadResponse
      End If

      Dim download As ScreenDownloadRequest = TryCast(message, ScreenDownloadRequest)
      If download IsNot Nothing Then
        ' A WebDll source yields only its dll part; the four other types are not read for it.
        If download.PublishingSource = PublishingSourceType.WebDll Then
          Return New ScreenDownloadWebDllResponse With {.DllContent = Part(download, ScreenFileType.dll)}
        End If
        ' Each missing part is Nothing, so a screen with only its XML still answers, with null
        ' task, CSS and rule parts.
        Return New ScreenDownloadResponse With {.ScreenDefinition = Part(download, ScreenFileType.XML), .TaskDefinition = Part(download, ScreenFileType.TASKS),
                                                .CssDefinition = Part(download, ScreenFileType.CSS), .WorkflowRuleApp = Part(download, ScreenFileType.RULEAPP)}
      End If

      Dim listing As ScreenInformationRequest = CType(message, ScreenInformationRequest)
      Dim info As New DataSet("ScreenInfo")
      Dim screens As DataTable = info.Tables.Add("Screens")
      screens.Columns.Add("ScreenName", GetType(String))
      screens.Columns.Add("FileType", GetType(String))
      screens.Columns.Add("Hashsum", GetType(String))
      Dim folder As String = IO.Path.Combine(Root(), listing.PublishingSource.ToString())
      ' For any other layer, or a source folder that does not exist yet, the table keeps its three
      ' columns but has no rows.
      If listing.ScreenType = Enumerations.Configuration.ConfigurationLayerType.Application AndAlso IO.Directory.Exists(folder) Then
        ' Sorted by full path, so the rows come in the same order between calls.
        For Each file As String In IO.Directory.GetFiles(folder).OrderBy(Function(f) f)
          ' Without IncludeHashsum the cell stays DBNull and no file is read.
          Dim hashsum As Object = DBNull.Value
          If listing.IncludeHashsum Then
            Using sha As SHA1 = SHA1.Create()
              ' BitConverter writes uppercase byte pairs joined by dashes; removing the dashes
              ' leaves 40 hex characters for the 20-byte SHA-1.
              hashsum = BitConverter.ToString(sha.ComputeHash(IO.File.ReadAllBytes(file))).Replace("-", "")
            End Using
          End If
          ' A file Member.XML becomes ScreenName Member with FileType XML.
          screens.Rows.Add(IO.Path.GetFileNameWithoutExtension(file), IO.Path.GetExtension(file).TrimStart("."c), hashsum)
        Next
      End If
      Return New ScreenInformationResponse With {.ScreenInfo = info}
    End Function

    Private Shared Function Part(request As ScreenDownloadRequest, fileType As ScreenFileType) As Byte()
      Dim file As String = ScreenFile(request.PublishingSource, request.ScreenName, fileType.ToString())
      ' A missing part is reported as Nothing rather than as an error.
      If Not IO.File.Exists(file) Then Return Nothing
      Return IO.File.ReadAllBytes(file)
    End Function

    Private Shared Function ScreenFile(source As PublishingSourceType, screenName As String, extension As String) As String
      ' Names with a folder part, such as a/b, are rejected; an existing extension is replaced, so
      ' Member.XML asked for as CSS becomes Member.CSS.
      If String.IsNullOrEmpty(screenName) OrElse IO.Path.GetFileName(screenName) <> screenName Then Throw New ArgumentException("A screen name without a folder is required.")
      Return IO.Path.Combine(Root(), source.ToString(), IO.Path.GetFileNameWithoutExtension(screenName) & "." & extension)
    End Function

    Private Shared Function Root() As String
      Dim folder As String = Configuration.Manager.Instance.GetValue("PublishingServices.Folder")
      ' Read on every call, so without the setting each publishing request fails with this
      ' message.
      If String.IsNullOrEmpty(folder) Then Throw New InvalidOperationException("No folder is configured for published screens (PublishingServices.Folder).")
      Return folder
    End Function
  End Class
End Namespace
