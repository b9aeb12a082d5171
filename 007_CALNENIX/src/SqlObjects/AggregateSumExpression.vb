' Renders SUM over one column via AggregateExpression; the optional alias defaults to Nothing.
Namespace SqlObjects
  <Serializable()>
  Public Class AggregateSumExpression
    Inherits AggregateExpression

    Public Sub New(tableName As String, columnName As String, Optional [alias] As String = Nothing)
      MyBase.New("SUM", tableName, columnName, [alias])
    End Sub
  End Class
End Namespace
