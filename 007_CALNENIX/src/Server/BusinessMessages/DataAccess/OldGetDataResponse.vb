' Carries a result set; OldSaveDataResponse derives from it unchanged.
Namespace Server.BusinessMessages.DataAccess
  <Serializable()>
  Public Class OldGetDataResponse
    Implements CALNENIX.Messaging.IMessage

    Public Property Result As CALNENIX.Interfaces.IResultSet
  End Class
End Namespace
