' Holds one selected column as a table qualifier, column name, optional alias and ordinal, and
' writes it as SQL text.
Namespace SqlObjects
  ''' <summary>
  ''' A column of a table (given by its alias or name), e.g. csm.end_date.
  ''' </summary>
  <Serializable()>
  Public Class SelectedColumn
    Implements ISelectedColumn

    ''' <summary>
    ''' An ordinal of -1, the default here, is also what the collection's Add passes when no ordinal
    ''' is given.
    ''' </summary>
    Public Sub New(tableName As String, columnName As String, Optional [alias] As String = Nothing, Optional ordinal As Integer = -1)
      Me.TableName = tableName
      Me.ColumnName = columnName
      Me.Alias = [alias]
      Me.Ordinal = ordinal
    End Sub

    Public Property TableName As String Implements ISelectedColumn.TableName
    Public Property ColumnName As String Implements ISelectedColumn.ColumnName
    Public Property [Alias] As String Implements ISqlExpression.Alias
    Public Property Ordinal As Integer Implements ISelectedColumn.Ordinal

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      ' With no table name, either Nothing or empty, only the column name is written; otherwise
      ' table and column are joined by a dot. For example, csm and end_date give csm.end_date.
      Return If(String.IsNullOrEmpty(TableName), ColumnName, TableName & "." & ColumnName)
    End Function
  End Class
End Namespace
