Imports CALNENIX.API.Core
Imports CALNENIX.Server.BusinessMessages.BroadcastingServices

Namespace Server.ResourceStorage.BroadcastingServices
  ''' <summary>
  ''' Keeps the broadcast messages sent to this server (for the life of the process) and hands
  ''' them out: a send numbers the message (MessageId 1, 2, ...); a receive returns, in order, the
  ''' messages after LastMessageId that are public or whose Receiver is the user (ignoring case).
  ''' </summary>
  Public Class BroadcastProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Private Shared ReadOnly _Messages As New List(Of BroadcastMessage)

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim send As BroadcastMessageSendRequest = TryCast(message, BroadcastMessageSendRequest)
      If send IsNot Nothing Then
        If send.Message Is Nothing Then Return New BroadcastMessageSendResponse With {.Result = False}
        SyncLock _Messages
          send.Message.MessageId = _Messages.Count + 1
          _Messages.Add(send.Message)
        End SyncLock
        Return New BroadcastMessageSendResponse With {.Result = True}
      End If

      Dim receive As BroadcastMessageReceiveRequest = CType(message, BroadcastMessageReceiveRequest)
      Dim found As New BroadcastMessages
      SyncLock _Messages
        found.AddRange(_Messages.Where(Function(m) m.MessageId > receive.LastMessageId AndAlso
          (Not m.IsPrivate OrElse String.Equals(If(m.Receiver, "").Trim(), receive.UserId, StringComparison.OrdinalIgnoreCase))))
      End SyncLock
      Return New BroadcastMessageReceiveResponse With {.Messages = found}
    End Function
  End Class
End Namespace
