Imports CALNENIX.API.Core

Namespace Server.BusinessMessages.BroadcastingServices
  ''' <summary>
  ''' Sends a broadcast message to its recipients.
  ''' </summary>
  <Serializable()>
  Public Class BroadcastMessageSendRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Message As BroadcastMessage
  End Class
End Namespace
