' Carries the DLL bytes answering a ScreenDownloadRequest with a WebDll source.
Namespace Server.BusinessMessages.PublishingServices
  <Serializable()>
  Public Class ScreenDownloadWebDllResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property DllContent As Byte()
  End Class
End Namespace
