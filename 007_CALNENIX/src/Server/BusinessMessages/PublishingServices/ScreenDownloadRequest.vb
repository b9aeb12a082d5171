Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' Fetches a published screen; a WebDll source is answered with a ScreenDownloadWebDllResponse,
  ''' any other with a ScreenDownloadResponse.
  ''' </summary>
  <Serializable()>
  Public Class ScreenDownloadRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property ScreenName As String
    Public Property PublishingSource As PublishingSourceType
  End Class
End Namespace
