Namespace SqlObjects
  Public Interface ISelectTable
    Property TableName As String
    ''' <summary>
    ''' The name the request's SQL uses for the table; the table name when none is given.
    ''' </summary>
    Property [Alias] As String
    ReadOnly Property ResultColumns As SelectedColumnCollection
    ReadOnly Property AggregateExpressions As List(Of ISqlExpression)
    ReadOnly Property OrderByColumns As OrderByColumnCollection
  End Interface
End Namespace
