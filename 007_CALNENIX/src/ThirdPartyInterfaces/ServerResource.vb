Namespace ThirdPartyInterfaces

  ''' <summary>
  ''' A file on the application server, named by its resource type, subfolder and file name; a
  ''' business object collection keeps those to delete once it has saved.
  ''' </summary>
  <Serializable>
  Public Class ServerResource
    Public Property ResourceType As Server.BusinessMessages.FileUploadDownload.UploadResourceType
    Public Property Subfolder As String
    Public Property FileName As String

    Public Sub New(ResourceType As Server.BusinessMessages.FileUploadDownload.UploadResourceType, Subfolder As String, FileName As String)
      Me.ResourceType = ResourceType
      Me.Subfolder = Subfolder
      Me.FileName = FileName
    End Sub
  End Class

End Namespace
