Namespace SqlObjects
  ''' <summary>
  ''' A request that changes one table. Its conditions name the table itself, whatever alias the
  ''' caller gave it.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class ChangeRequest
    Inherits SelectRequest

    Protected Sub New(tableName As String)
      MyBase.New(tableName)
      Me.TableName = tableName
    End Sub

    Public ReadOnly Property TableName As String

    Protected Overrides Function ColumnSql(tableRef As String, columnName As String) As String
      Return TableName & "." & columnName
    End Function
  End Class
End Namespace
