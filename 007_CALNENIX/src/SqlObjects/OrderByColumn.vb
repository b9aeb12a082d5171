' Holds one ORDER BY entry: a table reference, a column name, and whether it sorts ascending,
' which is the default.
Namespace SqlObjects
  <Serializable()>
  Public Class OrderByColumn
    Public Sub New(tableName As String, columnName As String, Optional ascending As Boolean = True)
      Me.TableName = tableName
      Me.ColumnName = columnName
      Me.Ascending = ascending
    End Sub

    Public Property TableName As String
    Public Property ColumnName As String
    Public Property Ascending As Boolean
  End Class
End Namespace
