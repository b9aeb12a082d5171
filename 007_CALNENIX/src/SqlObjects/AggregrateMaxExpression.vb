' Renders MAX over one column via AggregateExpression; the optional alias defaults to Nothing.
Namespace SqlObjects
  <Serializable()>
  Public Class AggregrateMaxExpression
    Inherits AggregateExpression

    Public Sub New(tableName As String, columnName As String, Optional [alias] As String = Nothing)
      MyBase.New("MAX", tableName, columnName, [alias])
    End Sub
  End Class
End Namespace
