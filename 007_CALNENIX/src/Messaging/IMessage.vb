Namespace Messaging
  ''' <summary>
  ''' A request or a response that travels through a message processor.
  ''' </summary>
  Public Interface IMessage
  End Interface

  ''' <summary>
  ''' Answers a message in the caller's thread.
  ''' </summary>
  Public Interface ISynchronousMessageProcessor
    Function ProcessSync(message As IMessage) As IMessage
  End Interface

  ''' <summary>
  ''' A delivery strategy: processes messages both in the caller's thread and in the background.
  ''' </summary>
  Public Interface IMessageProcessor
    Inherits ISynchronousMessageProcessor, Asynchronous.IAsynchronousMessageProcessor
  End Interface
End Namespace
