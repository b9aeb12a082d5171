Namespace SqlObjects
  ''' <summary>
  ''' A condition of a request's WHERE clause: TableName.ColumnName compared with @ParameterName.
  ''' An item without a column is only a value that other expressions use.
  ''' </summary>
  Public Interface IParameterItem
    Inherits IRequestParameter

    Property TableName As String
    Property ColumnName As String
    Property Direction As ParameterDirection
    Property QueryOperator As QueryOperatorType
    Property ConjunctionType As ConjunctionType
    Property ParentheseOpen As Boolean
    Property ParentheseClose As Boolean
    Function ConstructParameterExpression() As ISqlExpression
  End Interface
End Namespace
