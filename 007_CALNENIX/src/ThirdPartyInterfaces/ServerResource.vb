Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace ThirdPartyInterfaces
  ''' <summary>
  ''' A file in the server's file store: its resource type, subfolder and name.
  ''' </summary>
  <Serializable()>
  Public Class ServerResource
    Public Property ResourceType As UploadResourceType
    Public Property Subfolder As String
    Public Property FileName As String

    Public Sub New(resourceType As UploadResourceType, subfolder As String, fileName As String)
      Me.ResourceType = resourceType
      Me.Subfolder = subfolder
      Me.FileName = fileName
    End Sub
  End Class
End Namespace
