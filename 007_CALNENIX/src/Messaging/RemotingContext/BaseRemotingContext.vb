Namespace Messaging.RemotingContext
  ''' <summary>
  ''' The client's link to the server: the processor messages are sent through, the token storage
  ''' and named context objects (seat provider, installation data, data context, ...).
  ''' </summary>
  <Serializable()>
  Public Class BaseRemotingContext
    Private ReadOnly _Contexts As New Dictionary(Of String, Object)

    Public Property MessageProcessor As IMessageProcessor

    Public Property NetworkAccessTokenStorage As INetworkAccessTokenStorage

    Public ReadOnly Property Contexts As IDictionary(Of String, Object)
      Get
        Return _Contexts
      End Get
    End Property
  End Class
End Namespace
