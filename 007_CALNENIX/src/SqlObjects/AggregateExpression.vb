' Subclasses only pass the function name to the constructor. ToSql puts SelectedColumn's rendering
' of TableName and ColumnName inside that name, e.g. MIN(...) for the MIN subclass. Alias is kept
' for ISqlExpression, but ToSql does not write it.
Namespace SqlObjects
  ''' <summary>
  ''' An aggregate function over one column of a table, e.g. MIN(ORDER_DETAIL.ORDER_DATE) AS
  ''' MIN_ORDER_DATE.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class AggregateExpression
    Implements ISqlExpression

    ''' <summary>
    ''' Set once by the subclass constructor; no property exposes it.
    ''' </summary>
    Private ReadOnly _FunctionName As String

    Protected Sub New(functionName As String, tableName As String, columnName As String, [alias] As String)
      _FunctionName = functionName
      Me.TableName = tableName
      Me.ColumnName = columnName
      Me.Alias = [alias]
    End Sub

    Public Property TableName As String
    Public Property ColumnName As String
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      Return _FunctionName & "(" & New SelectedColumn(TableName, ColumnName).ToSql() & ")"
    End Function
  End Class
End Namespace
