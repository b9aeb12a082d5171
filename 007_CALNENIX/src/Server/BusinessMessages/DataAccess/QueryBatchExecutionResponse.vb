Namespace Server.BusinessMessages.DataAccess
  ''' <summary>
  ''' One result per request of the batch, in its order.
  ''' </summary>
  <Serializable()>
  Public Class QueryBatchExecutionResponse
    Implements CALNENIX.Messaging.IMessage

    Public Property QueryResultCollection As CALNENIX.SqlObjects.QueryResultCollection
  End Class
End Namespace
