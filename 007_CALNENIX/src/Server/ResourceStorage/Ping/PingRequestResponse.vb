Namespace Server.ResourceStorage.Ping
  ''' <summary>
  ''' Checks that the server answers; the same message comes back.
  ''' </summary>
  <Serializable()>
  Public Class PingRequestResponse
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace
