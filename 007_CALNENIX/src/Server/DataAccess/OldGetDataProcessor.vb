Imports Npgsql

Namespace Server.DataAccess
  ''' <summary>
  ''' Answers an OldGetDataRequest: each request's rows in a table named as the request. A request
  ''' without SQL gives an empty table; a failing one throws a DataException that names it.
  ''' </summary>
  Public Class OldGetDataProcessor
    Inherits DataAccessProcessor

    Public Overrides Function ProcessSync(message As CALNENIX.Messaging.IMessage) As CALNENIX.Messaging.IMessage
      Dim requests As CALNENIX.Interfaces.IRequestSet = CType(message, BusinessMessages.DataAccess.OldGetDataRequest).Request
      Dim dataSet As New DataSet()
      Using connection As NpgsqlConnection = OpenConnection()
        For Each request As CALNENIX.Interfaces.IRequest In requests
          If String.IsNullOrWhiteSpace(request.SQL) Then
            If Not dataSet.Tables.Contains(request.Name) Then dataSet.Tables.Add(request.Name)
            Continue For
          End If
          Try
            Fill(dataSet, request.Name, request.SQL, Nothing, connection)
          Catch ex As NpgsqlException
            Throw New DataException(request.Name & ": " & ex.Message & " [" & SqlServerDialect.Adapt(request.SQL) & "]", ex)
          End Try
        Next
      End Using
      Return New BusinessMessages.DataAccess.OldGetDataResponse With {.Result = New CALNENIX.DataAccess.MilerelResultSet(dataSet)}
    End Function
  End Class
End Namespace
