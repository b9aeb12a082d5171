Namespace SqlObjects
  Public Interface ISelectedColumn
    Inherits ISqlExpression

    Property TableName As String
    Property ColumnName As String
    ''' <summary>
    ''' The column's place in the select list; -1 keeps the order it was added in.
    ''' </summary>
    Property Ordinal As Integer
  End Interface
End Namespace
