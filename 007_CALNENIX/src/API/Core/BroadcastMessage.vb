Namespace API.Core

  ''' <summary>
  ''' A message the broadcasting service sends to every user, or to one receiver when private.
  ''' MessageId orders the messages, so a user receives those after the last id seen.
  ''' </summary>
  <Serializable>
  Public Class BroadcastMessage
    Public Property MessageId As Long
    Public Property Subject As String
    Public Property Message As String
    Public Property Sender As String
    Public Property Receiver As String
    Public Property IsPrivate As Boolean
  End Class

End Namespace
