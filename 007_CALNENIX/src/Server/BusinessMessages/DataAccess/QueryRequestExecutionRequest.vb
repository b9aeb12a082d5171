' Carries a single query request for the server to execute.
Namespace Server.BusinessMessages.DataAccess
  <Serializable()>
  Public Class QueryRequestExecutionRequest
    Implements CALNENIX.Messaging.IMessage

    Public Property QueryRequest As CALNENIX.SqlObjects.IQueryRequest
  End Class
End Namespace
