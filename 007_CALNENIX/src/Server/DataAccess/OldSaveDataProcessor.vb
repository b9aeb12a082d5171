Imports Npgsql

Namespace Server.DataAccess
  ''' <summary>
  ''' Runs an OldSaveDataRequest's requests in one transaction and answers with one row per request
  ''' (Name, Success, Message, RowsAffected). The first failure rolls all back; its row carries the
  ''' message, and the requests after it stay unrun with Success False and no message. A unique-key
  ''' violation is reported in SQL Server's words, which the callers look for.
  ''' </summary>
  Public Class OldSaveDataProcessor
    Inherits DataAccessProcessor

    Public Overrides Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage
      Dim requests As CALNENIX.Interfaces.IRequestSet = CType(message, BusinessMessages.DataAccess.OldSaveDataRequest).Request
      Dim results As New DataTable("Results")
      results.Columns.Add("Name", GetType(String))
      results.Columns.Add("Success", GetType(Boolean))
      results.Columns.Add("Message", GetType(String))
      results.Columns.Add("RowsAffected", GetType(Integer))
      Dim failed As Boolean = False
      Using connection As NpgsqlConnection = OpenConnection(), transaction As NpgsqlTransaction = connection.BeginTransaction()
        For Each request As CALNENIX.Interfaces.IRequest In requests
          If failed Then
            results.Rows.Add(request.Name, False, String.Empty, 0)
            Continue For
          End If
          Try
            Dim rows As Integer = 0
            If Not String.IsNullOrWhiteSpace(request.SQL) Then
              Using command As NpgsqlCommand = CreateCommand(request.SQL, Nothing, connection, transaction)
                rows = command.ExecuteNonQuery()
              End Using
            End If
            results.Rows.Add(request.Name, True, String.Empty, rows)
          Catch ex As PostgresException
            failed = True
            Dim text As String = ex.Message
            If ex.SqlState = PostgresErrorCodes.UniqueViolation Then text = "Cannot insert duplicate key in object '" & ex.TableName & "'. " & text
            results.Rows.Add(request.Name, False, text, 0)
          End Try
        Next
        If failed Then transaction.Rollback() Else transaction.Commit()
      End Using
      Dim dataSet As New DataSet()
      dataSet.Tables.Add(results)
      Return New BusinessMessages.DataAccess.OldSaveDataResponse With {.Result = New CALNENIX.DataAccess.MilerelResultSet(dataSet)}
    End Function
  End Class
End Namespace
