Imports Npgsql

Namespace Server.DataAccess
  ''' <summary>
  ''' Next numbers come from the counter table next_number, one row per table and column (names
  ''' upper-cased); a pair not yet counted starts at 1.
  ''' </summary>
  Public Class GetNextNumberProcessor
    Inherits DataAccessProcessor

    Public Overrides Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage
      Dim request As BusinessMessages.DataAccess.GetNextNumberRequest = CType(message, BusinessMessages.DataAccess.GetNextNumberRequest)
      Dim values As New Dictionary(Of String, Object) From {
        {"TableName", request.TableName.ToUpperInvariant()}, {"ColumnName", request.ColumnName.ToUpperInvariant()}}
      Using connection As NpgsqlConnection = OpenConnection(),
            command As NpgsqlCommand = CreateCommand("INSERT INTO next_number (table_name, column_name, last_number) VALUES (@TableName, @ColumnName, 1) " &
                                                     "ON CONFLICT (table_name, column_name) DO UPDATE SET last_number = next_number.last_number + 1 " &
                                                     "RETURNING last_number", values, connection)
        Return New BusinessMessages.DataAccess.GetNextNumberResponse With {.NextNumber = CLng(command.ExecuteScalar())}
      End Using
    End Function
  End Class
End Namespace
