' Carries one file of a named screen as bytes, its ScreenFileType from the imported configuration
' enumerations, an Overwrite flag and the publishing source it belongs to.
Imports CALNENIX.Enumerations.Configuration

Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' Publishes a screen file to the server.
  ''' </summary>
  <Serializable()>
  Public Class ScreenUploadRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property ScreenName As String
    Public Property FileType As ScreenFileType
    Public Property Content As Byte()
    Public Property Overwrite As Boolean
    Public Property PublishingSource As PublishingSourceType
  End Class
End Namespace
