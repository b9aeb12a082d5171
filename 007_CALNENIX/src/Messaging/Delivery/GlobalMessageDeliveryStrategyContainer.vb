Namespace Messaging.Delivery
  ''' <summary>
  ''' Holds the process-wide delivery strategy; unless set otherwise it is the in-process one.
  ''' </summary>
  Public Class GlobalMessageDeliveryStrategyContainer
    Private Shared _MessageProcessor As IMessageProcessor = New InProcessMessageDeliveryStrategy

    Public Shared Property MessageProcessor As IMessageProcessor
      Get
        Return _MessageProcessor
      End Get
      Set(value As IMessageProcessor)
        _MessageProcessor = value
      End Set
    End Property
  End Class
End Namespace
