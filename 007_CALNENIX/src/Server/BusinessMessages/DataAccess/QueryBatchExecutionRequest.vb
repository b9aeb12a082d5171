' Carries a whole collection of query requests to execute as one batch.
Namespace Server.BusinessMessages.DataAccess
  <Serializable()>
  Public Class QueryBatchExecutionRequest
    Implements CALNENIX.Messaging.IMessage

    Public Property QueryRequestCollection As CALNENIX.SqlObjects.QueryRequestCollection
  End Class
End Namespace
