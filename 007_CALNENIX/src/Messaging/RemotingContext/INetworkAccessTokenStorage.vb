Namespace Messaging.RemotingContext
  ''' <summary>
  ''' Holds the network access token of the current seat.
  ''' </summary>
  Public Interface INetworkAccessTokenStorage
    Function GetNetworkAccessToken() As Object
  End Interface
End Namespace
