' Carries a BroadcastMessages collection back inside an access-token message.
Imports CALNENIX.API.Core

Namespace Server.BusinessMessages.BroadcastingServices
  <Serializable()>
  Public Class BroadcastMessageReceiveResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Messages As BroadcastMessages
  End Class
End Namespace
