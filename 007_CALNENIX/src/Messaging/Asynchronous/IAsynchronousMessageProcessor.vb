Namespace Messaging.Asynchronous
  ''' <summary>
  ''' Gives the response of an asynchronous request to the handler that waits for it.
  ''' </summary>
  Public Interface IMessageProvider
    ReadOnly Property Message As IMessage
  End Interface

  Public Delegate Sub CalnenixAsynchronousResponseEventHandler(message As IMessage, responseProvider As IMessageProvider)

  ''' <summary>
  ''' Queues a message; the response reaches the handler when it arrives. True means the message
  ''' was handed over.
  ''' </summary>
  Public Interface IAsynchronousMessageProcessor
    Function ProcessAsync(message As IMessage, responseHandler As CalnenixAsynchronousResponseHandlerWrapper) As Boolean
  End Interface

  ''' <summary>
  ''' Wraps the handler that an asynchronous response is given to.
  ''' </summary>
  Public Class CalnenixAsynchronousResponseHandlerWrapper
    Private ReadOnly _handler As CalnenixAsynchronousResponseEventHandler

    Public Sub New(handler As CalnenixAsynchronousResponseEventHandler)
      _handler = handler
    End Sub

    Public Sub HandleResponse(message As IMessage, responseProvider As IMessageProvider)
      If _handler IsNot Nothing Then _handler(message, responseProvider)
    End Sub
  End Class
End Namespace
