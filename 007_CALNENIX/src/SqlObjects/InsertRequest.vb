' Builds an INSERT statement for one table from its parameters. Each parameter's column is paired
' by position with its @ placeholder.
Namespace SqlObjects
  ''' <summary>
  ''' INSERT INTO one table of each parameter's column with its value.
  ''' </summary>
  <Serializable()>
  Public Class InsertRequest
    Inherits ChangeRequest
    Implements IInsertRequest

    Public Sub New(tableName As String)
      MyBase.New(tableName)
    End Sub

    Public Overrides ReadOnly Property SQL As String
      Get
        ' The parameters are listed once, so the column list and the VALUES list follow the same
        ' order.
        Dim items As List(Of ParameterItem) = Parameters.Cast(Of ParameterItem)().ToList()
        ' E.g. parameters named ORG_ID and NAME on those columns give INSERT INTO T (ORG_ID, NAME)
        ' VALUES (@ORG_ID, @NAME).
        Return "INSERT INTO " & TableName & " (" & String.Join(", ", items.Select(Function(p) p.ColumnName)) &
               ") VALUES (" & String.Join(", ", items.Select(Function(p) p.ConstructParameterExpression().ToSql())) & ")"
      End Get
    End Property
  End Class
End Namespace
