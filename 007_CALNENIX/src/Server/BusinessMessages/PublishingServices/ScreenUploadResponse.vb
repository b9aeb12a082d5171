' Adds no members to the access-token message it inherits.
Namespace Server.BusinessMessages.PublishingServices
  <Serializable()>
  Public Class ScreenUploadResponse
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace
