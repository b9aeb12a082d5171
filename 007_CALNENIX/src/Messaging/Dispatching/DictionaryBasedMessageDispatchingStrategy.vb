Namespace Messaging.Dispatching
  ''' <summary>
  ''' Finds the processor for a message by the full name of the message's type. Setup strategies
  ''' register their processors here with Associate.
  ''' </summary>
  Public Class DictionaryBasedMessageDispatchingStrategy
    Private Shared ReadOnly _Instance As New DictionaryBasedMessageDispatchingStrategy
    Private ReadOnly _Processors As New Dictionary(Of String, ISynchronousMessageProcessor)

    Public Shared ReadOnly Property Instance As DictionaryBasedMessageDispatchingStrategy
      Get
        Return _Instance
      End Get
    End Property

    ''' <summary>
    ''' Registers the processor for messages of the given type name; a later call for the same
    ''' name replaces the earlier processor.
    ''' </summary>
    Public Sub Associate(processor As ISynchronousMessageProcessor, messageTypeName As String)
      SyncLock _Processors
        _Processors(messageTypeName) = processor
      End SyncLock
    End Sub

    ''' <summary>
    ''' Hands the message to its processor and returns the response.
    ''' </summary>
    Public Function Dispatch(message As IMessage) As IMessage
      Dim processor As ISynchronousMessageProcessor = Nothing
      SyncLock _Processors
        _Processors.TryGetValue(message.GetType().FullName, processor)
      End SyncLock
      If processor Is Nothing Then
        Throw New InvalidOperationException("No message processor is registered for " & message.GetType().FullName & ".")
      End If
      Return processor.ProcessSync(message)
    End Function
  End Class
End Namespace
