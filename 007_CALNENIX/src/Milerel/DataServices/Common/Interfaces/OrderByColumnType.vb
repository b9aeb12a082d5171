Namespace Global.Milerel.DataServices.Common.Interfaces

  ''' <summary>
  ''' A sort column of a query.
  ''' </summary>
  <Serializable()>
  Public Class OrderByColumnType
    Public Property ColumnName As String
    Public Property Ascending As Boolean = True
  End Class

End Namespace
