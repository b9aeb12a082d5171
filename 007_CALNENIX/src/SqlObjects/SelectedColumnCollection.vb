Namespace SqlObjects
  ''' <summary>
  ''' The columns selected from one table. A column added with an ordinal takes that place in the
  ''' select list. SelectAllColumns selects every column of the table.
  ''' </summary>
  <Serializable()>
  Public Class SelectedColumnCollection
    Inherits List(Of ISelectedColumn)
    Implements IResultColumns

    Private ReadOnly _Table As ISelectTable

    Public Sub New(table As ISelectTable)
      _Table = table
    End Sub

    Public Property SelectAllColumns As Boolean

    Public Overloads Function Add(columnName As String, Optional [alias] As String = Nothing) As ISelectedColumn Implements IResultColumns.Add
      Return Add(columnName, [alias], -1)
    End Function

    Public Overloads Function Add(columnName As String, ordinal As Short) As ISelectedColumn
      Return Add(columnName, Nothing, ordinal)
    End Function

    Public Overloads Function Add(columnName As String, [alias] As String, ordinal As Short) As ISelectedColumn
      Dim column As New SelectedColumn(_Table.Alias, columnName, [alias], ordinal)
      MyBase.Add(column)
      Return column
    End Function
  End Class
End Namespace
