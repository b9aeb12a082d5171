Namespace Server.BusinessMessages.BroadcastingServices
  <Serializable()>
  Public Class BroadcastMessageSendResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    ''' <summary>True when the message was sent.</summary>
    Public Property Result As Boolean
  End Class
End Namespace
