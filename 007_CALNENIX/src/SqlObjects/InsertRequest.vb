Namespace SqlObjects
  ''' <summary>
  ''' INSERT INTO one table of each parameter's column with its value.
  ''' </summary>
  <Serializable()>
  Public Class InsertRequest
    Inherits TableRequest
    Implements IInsertRequest

    Public Sub New(tableName As String)
      MyBase.New(tableName)
      Tables.Add(tableName)
    End Sub

    Public Overrides ReadOnly Property SQL As String
      Get
        Dim items As List(Of ParameterItem) = Parameters.Cast(Of ParameterItem)().ToList()
        Return "INSERT INTO " & Tables(0).TableName & " (" & String.Join(", ", items.Select(Function(p) p.ColumnName)) &
               ") VALUES (" & String.Join(", ", items.Select(Function(p) p.ConstructParameterExpression().ToSql())) & ")"
      End Get
    End Property
  End Class
End Namespace
