Namespace Server.ResourceStorage.Ping
  ''' <summary>
  ''' Answers a ping with the ping itself.
  ''' </summary>
  Public Class PingProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Return CType(message, PingRequestResponse)
    End Function
  End Class
End Namespace
