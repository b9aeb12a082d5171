' Renders COUNT(column) via AggregateExpression, so NULLs in that column are not counted.
Namespace SqlObjects
  <Serializable()>
  Public Class AggregrateCountExpression
    Inherits AggregateExpression

    Public Sub New(tableName As String, columnName As String, Optional [alias] As String = Nothing)
      MyBase.New("COUNT", tableName, columnName, [alias])
    End Sub
  End Class
End Namespace
