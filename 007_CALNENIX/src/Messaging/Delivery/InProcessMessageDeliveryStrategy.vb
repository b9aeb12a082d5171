Imports System.Threading
Imports CALNENIX.Messaging.Asynchronous
Imports CALNENIX.Messaging.Dispatching

Namespace Messaging.Delivery
  ''' <summary>
  ''' Delivers messages inside this process: each request goes to the processor registered for its
  ''' type with DictionaryBasedMessageDispatchingStrategy, asynchronous ones on a pool thread.
  ''' </summary>
  Public Class InProcessMessageDeliveryStrategy
    Implements IMessageProcessor

    Public Function ProcessSync(message As IMessage) As IMessage Implements ISynchronousMessageProcessor.ProcessSync
      Return DictionaryBasedMessageDispatchingStrategy.Instance.Dispatch(message)
    End Function

    ''' <summary>
    ''' Queues the message; the handler gets the request and a provider whose Message is the
    ''' response, or rethrows the processor's exception.
    ''' </summary>
    Public Function ProcessAsync(message As IMessage, responseHandler As CalnenixAsynchronousResponseHandlerWrapper) As Boolean Implements IAsynchronousMessageProcessor.ProcessAsync
      Return ThreadPool.QueueUserWorkItem(
        Sub(state)
          Dim provider As New ResponseProvider
          Try
            provider.Response = ProcessSync(message)
          Catch ex As Exception
            provider.Failure = ex
          End Try
          responseHandler.HandleResponse(message, provider)
        End Sub)
    End Function

    Private Class ResponseProvider
      Implements IMessageProvider

      Public Response As IMessage
      Public Failure As Exception

      Public ReadOnly Property Message As IMessage Implements IMessageProvider.Message
        Get
          If Failure IsNot Nothing Then Throw New InvalidOperationException(Failure.Message, Failure)
          Return Response
        End Get
      End Property
    End Class
  End Class
End Namespace
