' Carries the result of one executed query request back to the caller.
Namespace Server.BusinessMessages.DataAccess
  <Serializable()>
  Public Class QueryRequestExecutionResponse
    Implements CALNENIX.Messaging.IMessage

    Public Property QueryResult As CALNENIX.SqlObjects.IQueryResult
  End Class
End Namespace
