Imports Npgsql

Namespace Server.DataAccess
  ''' <summary>
  ''' Answers a QueryBatchExecutionRequest: every query request runs, in order, each on its own, and
  ''' its result takes the same place in the answer.
  ''' </summary>
  Public Class QueryBatchExecutionProcessor
    Inherits DataAccessProcessor

    Public Overrides Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage
      Dim requests As SqlObjects.QueryRequestCollection = CType(message, BusinessMessages.DataAccess.QueryBatchExecutionRequest).QueryRequestCollection
      Dim results As New SqlObjects.QueryResultCollection()
      Using connection As NpgsqlConnection = OpenConnection()
        For Each request As SqlObjects.IQueryRequest In requests
          results.Add(Execute(request, connection))
        Next
      End Using
      Return New BusinessMessages.DataAccess.QueryBatchExecutionResponse With {.QueryResultCollection = results}
    End Function
  End Class
End Namespace
