Imports System.Globalization
Imports Npgsql
Imports NpgsqlTypes

Namespace Server.DataAccess
  ''' <summary>
  ''' The base of the processors that run the data-access messages on PostgreSQL. Values travel as
  ''' parameters of unknown type, so PostgreSQL reads them in the column's type as SQL Server would
  ''' convert them. The first connection to a database creates the text + text operator and the
  ''' next_number counter table when they are missing.
  ''' </summary>
  Public MustInherit Class DataAccessProcessor
    Implements CALNENIX.Messaging.ISynchronousMessageProcessor

    Private Shared ReadOnly _Prepared As New HashSet(Of String)

    ''' <summary>
    ''' The Npgsql connection string every processor uses; the start program sets it.
    ''' </summary>
    Public Shared Property ConnectionString As String

    Public MustOverride Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage Implements CALNENIX.Messaging.ISynchronousMessageProcessor.ProcessSync

    Protected Shared Function OpenConnection() As NpgsqlConnection
      Dim connection As New NpgsqlConnection(ConnectionString)
      connection.Open()
      SyncLock _Prepared
        If _Prepared.Add(ConnectionString) Then
          Using command As New NpgsqlCommand(
            "DO $$ BEGIN IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) " &
            "THEN CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat); END IF; END $$; " &
            "CREATE TABLE IF NOT EXISTS next_number (table_name varchar(128) NOT NULL, column_name varchar(128) NOT NULL, " &
            "last_number bigint NOT NULL, PRIMARY KEY (table_name, column_name))", connection)
            command.ExecuteNonQuery()
          End Using
        End If
      End SyncLock
      Return connection
    End Function

    ''' <summary>
    ''' A command for the adapted SQL with the values as parameters (names without the @).
    ''' </summary>
    Protected Shared Function CreateCommand(sql As String, values As IDictionary(Of String, Object), connection As NpgsqlConnection, Optional transaction As NpgsqlTransaction = Nothing) As NpgsqlCommand
      Dim command As New NpgsqlCommand(SqlServerDialect.Adapt(sql), connection, transaction)
      If values IsNot Nothing Then
        For Each value As KeyValuePair(Of String, Object) In values
          command.Parameters.Add(CreateParameter(value.Key, value.Value))
        Next
      End If
      Return command
    End Function

    Private Shared Function CreateParameter(name As String, value As Object) As NpgsqlParameter
      If TypeOf value Is Byte() Then Return New NpgsqlParameter(name, NpgsqlDbType.Bytea) With {.Value = value}
      Dim text As Object
      If value Is Nothing OrElse value Is DBNull.Value Then
        text = DBNull.Value
      ElseIf TypeOf value Is Boolean Then
        text = If(CBool(value), "1", "0")
      ElseIf TypeOf value Is DateTime Then
        text = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture)
      ElseIf TypeOf value Is [Enum] Then
        text = Convert.ToInt64(value).ToString(CultureInfo.InvariantCulture)
      Else
        text = Convert.ToString(value, CultureInfo.InvariantCulture)
      End If
      Return New NpgsqlParameter(name, NpgsqlDbType.Unknown) With {.Value = text}
    End Function

    ''' <summary>
    ''' Runs a query into a table of the data set named tableName (further result sets as
    ''' tableName1, tableName2, ...), its columns spelled as the SQL spells them.
    ''' </summary>
    Protected Shared Function Fill(dataSet As DataSet, tableName As String, sql As String, values As IDictionary(Of String, Object), connection As NpgsqlConnection, Optional transaction As NpgsqlTransaction = Nothing) As Integer
      Dim before As Integer = dataSet.Tables.Count
      Dim rows As Integer
      Using command As NpgsqlCommand = CreateCommand(sql, values, connection, transaction), adapter As New NpgsqlDataAdapter(command)
        rows = adapter.Fill(dataSet, tableName)
      End Using
      For Each table As DataTable In dataSet.Tables.Cast(Of DataTable)().Skip(before)
        SqlServerDialect.RestoreColumnNames(table, sql)
      Next
      Return rows
    End Function

    ''' <summary>
    ''' Executes one query request: a stored procedure as a function call, a query into a table
    ''' named by the request, any other statement for its count of rows. A failure gives a result
    ''' with Success False and the server's message.
    ''' </summary>
    Protected Shared Function Execute(queryRequest As SqlObjects.IQueryRequest, connection As NpgsqlConnection) As SqlObjects.IQueryResult
      Dim request As SqlObjects.IBaseRequest = queryRequest.Request
      Dim values As Dictionary(Of String, Object) = request.GetParameterValues()
      If queryRequest.Parameters IsNot Nothing Then
        For Each parameter As SqlObjects.IRequestParameter In queryRequest.Parameters
          values(parameter.ParameterName.TrimStart("@"c)) = parameter.ParameterValue
        Next
      End If
      Dim tableName As String = If(String.IsNullOrEmpty(queryRequest.ResultTableName), request.Name, queryRequest.ResultTableName)
      Dim dataSet As New DataSet()
      Try
        Dim procedure As SqlObjects.IStoredProcedureRequest = TryCast(request, SqlObjects.IStoredProcedureRequest)
        If procedure IsNot Nothing Then Return ExecuteProcedure(procedure, values, tableName, connection)
        If IsQuery(request.SQL) Then
          Return New SqlObjects.QueryResult(dataSet, Fill(dataSet, tableName, request.SQL, values, connection))
        End If
        Using command As NpgsqlCommand = CreateCommand(request.SQL, values, connection)
          Return New SqlObjects.QueryResult(dataSet, command.ExecuteNonQuery())
        End Using
      Catch ex As NpgsqlException
        Return New SqlObjects.QueryResult(ex.Message)
      End Try
    End Function

    ''' <summary>
    ''' Calls the PostgreSQL function of the procedure's name with the input parameters as named
    ''' arguments (quoted in lower case, as the function's unquoted names are kept, so that a
    ''' keyword such as user may name one); a function returning void gives no row, as a procedure
    ''' that selects nothing gives no result set. With output parameters, the function's row gives them
    ''' back in the table ParameterReturnValues (ParameterName "@name", ParameterValue); otherwise
    ''' its rows form the result table.
    ''' </summary>
    Private Shared Function ExecuteProcedure(procedure As SqlObjects.IStoredProcedureRequest, values As Dictionary(Of String, Object), tableName As String, connection As NpgsqlConnection) As SqlObjects.IQueryResult
      Dim inputs As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
      Dim outputs As New List(Of String)
      For Each parameter As SqlObjects.IStoredProcedureParameterItem In procedure.InvocationParameters
        Dim name As String = parameter.ParameterName.TrimStart("@"c)
        If parameter.Direction <> ParameterDirection.Output AndAlso parameter.Direction <> ParameterDirection.ReturnValue Then inputs(name) = values(name)
        If parameter.Direction <> ParameterDirection.Input Then outputs.Add(name)
      Next
      Dim sql As String = "SELECT * FROM " & procedure.StoredProcedureName & "(" & String.Join(", ", inputs.Keys.Select(Function(name) """" & name.ToLowerInvariant() & """ => @" & name)) & ")" &
        " WHERE pg_typeof(" & procedure.StoredProcedureName.Trim() & ") <> 'void'::regtype"
      Dim dataSet As New DataSet()
      Dim rows As Integer = Fill(dataSet, tableName, sql, inputs, connection)
      If outputs.Count = 0 Then Return New SqlObjects.QueryResult(dataSet, rows)

      Dim returned As DataTable = dataSet.Tables(tableName)
      dataSet.Tables.Remove(returned)
      Dim parameterValues As DataTable = dataSet.Tables.Add("ParameterReturnValues")
      parameterValues.Columns.Add("ParameterName", GetType(String))
      parameterValues.Columns.Add("ParameterValue", GetType(String))
      For Each name As String In outputs
        Dim value As Object = DBNull.Value
        If returned.Rows.Count > 0 AndAlso returned.Columns.Contains(name) AndAlso Not returned.Rows(0).IsNull(name) Then
          value = Convert.ToString(returned.Rows(0)(name), CultureInfo.InvariantCulture)
        End If
        parameterValues.Rows.Add("@" & name, value)
      Next
      Return New SqlObjects.QueryResult(dataSet, rows)
    End Function

    Protected Shared Function IsQuery(sql As String) As Boolean
      Return Text.RegularExpressions.Regex.IsMatch(sql, "^\s*(SELECT|WITH)\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
  End Class
End Namespace
