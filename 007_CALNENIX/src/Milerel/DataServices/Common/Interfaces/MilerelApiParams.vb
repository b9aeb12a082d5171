Namespace Global.Milerel.DataServices.Common.Interfaces

  ''' <summary>
  ''' A query from a data service client: the entity to return (ResultTableName) of the data model
  ''' AssemblyName, its filters, sort columns, result columns and paging.
  ''' </summary>
  <Serializable()>
  Public Class MilerelApiParams
    Public Property AssemblyName As String
    Public Property ResultTableName As String
    Public Property Filters As New List(Of MilerelApiFilterParam)
    Public Property OrderByColumns As New List(Of OrderByColumnType)
    Public Property ResultColumnNames As New List(Of ResultColumnType)
    Public Property RowsPerPage As Integer
    Public Property PageNumber As Integer
    Public Property IsExpanding As Boolean
  End Class

End Namespace
