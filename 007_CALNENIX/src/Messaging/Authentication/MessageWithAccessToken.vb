Namespace Messaging.Authentication
  ''' <summary>
  ''' A message that carries the sender's network access token. The client-side authentication
  ''' proxy sets the token on each request it sends.
  ''' </summary>
  <Serializable()>
  Public Class MessageWithAccessToken
    Implements IMessage

    Public Property AccessToken As Object
  End Class
End Namespace
