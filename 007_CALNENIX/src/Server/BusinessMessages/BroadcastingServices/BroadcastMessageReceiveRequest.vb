Namespace Server.BusinessMessages.BroadcastingServices
  ''' <summary>
  ''' Fetches the broadcast messages for a user that came after LastMessageId.
  ''' </summary>
  <Serializable()>
  Public Class BroadcastMessageReceiveRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property UserId As String
    Public Property LastMessageId As Long
  End Class
End Namespace
