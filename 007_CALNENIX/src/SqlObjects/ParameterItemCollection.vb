' Keeps a request's parameters in insertion order, which is the order the WHERE conditions and
' INSERT columns are built in. The name lookup returns the first case-insensitive match. A
' duplicate name added later is therefore hidden from the lookup, but it is still enumerated and
' still rendered.
Namespace SqlObjects
  <Serializable()>
  Public Class ParameterItemCollection
    Implements IParameterItems

    Private ReadOnly _Items As New List(Of IParameterItem)

    Public ReadOnly Property Count As Integer Implements IParameterItems.Count
      Get
        Return _Items.Count
      End Get
    End Property

    ''' <summary>
    ''' The parameter of that name, case-insensitively; Nothing when there is none.
    ''' </summary>
    Default Public ReadOnly Property Item(parameterName As String) As IParameterItem Implements IParameterItems.Item
      Get
        ' Names are compared exactly as given apart from case, so "@ORG_ID" does not find an item
        ' named "ORG_ID".
        Return _Items.FirstOrDefault(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
      End Get
    End Property

    ''' <summary>
    ''' Outside 0 to Count - 1 this throws ArgumentOutOfRangeException, whereas the name lookup
    ''' returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(index As Integer) As IParameterItem
      Get
        Return _Items(index)
      End Get
    End Property

    Public Sub Add(item As IParameterItem) Implements IParameterItems.Add
      _Items.Add(item)
    End Sub

    ''' <summary>
    ''' Builds a ParameterItem, so callers that cast enumerated items to ParameterItem accept it.
    ''' </summary>
    Public Function Add(tableName As String, columnName As String, parameterName As String,
                        Optional value As Object = Nothing,
                        Optional direction As ParameterDirection = ParameterDirection.Input,
                        Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal) As IParameterItem Implements IParameterItems.Add
      Dim item As New ParameterItem(tableName, columnName, parameterName, value, direction, queryOperator)
      _Items.Add(item)
      Return item
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _Items.GetEnumerator()
    End Function
  End Class
End Namespace
