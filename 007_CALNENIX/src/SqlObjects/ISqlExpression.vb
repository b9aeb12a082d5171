Namespace SqlObjects
  ''' <summary>
  ''' A piece of SQL: a column, a parameter, a comparison, an aggregate or a sub-select. Alias names
  ''' it when it stands in a select list.
  ''' </summary>
  Public Interface ISqlExpression
    Property [Alias] As String
    Function ToSql() As String
  End Interface
End Namespace
