Namespace SqlObjects
  ''' <summary>
  ''' The columns a select table returns.
  ''' </summary>
  Public Interface IResultColumns
    Function Add(columnName As String, Optional [alias] As String = Nothing) As ISelectedColumn
  End Interface
End Namespace
