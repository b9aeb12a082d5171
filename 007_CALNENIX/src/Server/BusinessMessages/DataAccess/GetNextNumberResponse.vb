' Carries back the next free key number that was asked for.
Namespace Server.BusinessMessages.DataAccess
  <Serializable()>
  Public Class GetNextNumberResponse
    Implements CALNENIX.Messaging.IMessage

    Public Property NextNumber As Long
  End Class
End Namespace
