Imports CALNENIX.Messaging
Imports CALNENIX.Messaging.Asynchronous
Imports CALNENIX.Messaging.Authentication
Imports CALNENIX.Messaging.RemotingContext
Imports CALNENIX.Security.Network

Namespace Client.Implementation.Security.Authentication
  ''' <summary>
  ''' Sends through the processor the context held when the proxy was built, putting the seat's
  ''' access token on each message that carries one; it is also the context's token storage.
  ''' </summary>
  Public Class ClientSideAuthenticationProxy
    Implements IMessageProcessor, INetworkAccessTokenStorage

    Private ReadOnly _Inner As IMessageProcessor
    Private ReadOnly _Context As BaseRemotingContext

    Public Sub New(context As BaseRemotingContext)
      _Context = context
      _Inner = context.MessageProcessor
    End Sub

    ''' <summary>
    ''' A token for the seat the context's seat information provider gives now.
    ''' </summary>
    Public Function GetNetworkAccessToken() As Object Implements INetworkAccessTokenStorage.GetNetworkAccessToken
      Return New MilerelUserToken(CType(_Context.Contexts("ISeatInformationProvider"), ISeatInformationProvider).GetSeatInformation())
    End Function

    Public Function ProcessSync(message As IMessage) As IMessage Implements ISynchronousMessageProcessor.ProcessSync
      AttachToken(message)
      Return _Inner.ProcessSync(message)
    End Function

    Public Function ProcessAsync(message As IMessage, responseHandler As CalnenixAsynchronousResponseHandlerWrapper) As Boolean Implements IAsynchronousMessageProcessor.ProcessAsync
      AttachToken(message)
      Return _Inner.ProcessAsync(message, responseHandler)
    End Function

    Private Sub AttachToken(message As IMessage)
      If TypeOf message Is MessageWithAccessToken Then
        CType(message, MessageWithAccessToken).AccessToken = GetNetworkAccessToken()
      End If
    End Sub
  End Class
End Namespace
