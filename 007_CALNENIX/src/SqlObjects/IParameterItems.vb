' Declares the parameters of a request as an enumerable collection with a count and a name lookup.
' The second Add builds an item from its parts and returns it, so the caller can set further
' properties on it.
Namespace SqlObjects
  ''' <summary>
  ''' The parameters of a request, looked up by parameter name.
  ''' </summary>
  Public Interface IParameterItems
    Inherits IEnumerable

    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(parameterName As String) As IParameterItem
    Sub Add(item As IParameterItem)
    Function Add(tableName As String, columnName As String, parameterName As String,
                 Optional value As Object = Nothing,
                 Optional direction As ParameterDirection = ParameterDirection.Input,
                 Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal) As IParameterItem
  End Interface
End Namespace
