' Lists ORDER BY entries in the order they sort by. The extra Add builds an entry and returns it.
Namespace SqlObjects
  <Serializable()>
  Public Class OrderByColumnCollection
    Inherits List(Of OrderByColumn)

    Public Overloads Function Add(tableName As String, columnName As String, Optional ascending As Boolean = True) As OrderByColumn
      Dim column As New OrderByColumn(tableName, columnName, ascending)
      MyBase.Add(column)
      Return column
    End Function
  End Class
End Namespace
