' Casts the incoming message, opens one connection and hands its single query request to the
' inherited Execute, the same step QueryBatchExecutionProcessor repeats once for each request in a
' batch.
Imports Npgsql

Namespace Server.DataAccess
  ''' <summary>
  ''' Answers a QueryRequestExecutionRequest with the result of its one query request.
  ''' </summary>
  Public Class QueryRequestExecutionProcessor
    Inherits DataAccessProcessor

    Public Overrides Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage
      Dim request As BusinessMessages.DataAccess.QueryRequestExecutionRequest = CType(message, BusinessMessages.DataAccess.QueryRequestExecutionRequest)
      Using connection As NpgsqlConnection = OpenConnection()
        ' Returning inside Using still disposes the connection, after Execute has finished
        ' building the result.
        Return New BusinessMessages.DataAccess.QueryRequestExecutionResponse With {.QueryResult = Execute(request.QueryRequest, connection)}
      End Using
    End Function
  End Class
End Namespace
