Namespace Server.BusinessMessages.DataAccess
  ''' <summary>
  ''' Runs a request set in one transaction.
  ''' </summary>
  <Serializable()>
  Public Class OldSaveDataRequest
    Implements CALNENIX.Messaging.IMessage

    Public Property Request As CALNENIX.Interfaces.IRequestSet
  End Class
End Namespace
