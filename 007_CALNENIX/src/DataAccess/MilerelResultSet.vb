Namespace DataAccess
  ''' <summary>
  ''' The result of a request set: one table per request, named as the request names it. A save
  ''' gives one table of Name, Success, Message and RowsAffected with a row per request.
  ''' </summary>
  <Serializable()>
  Public Class MilerelResultSet
    Implements Interfaces.IResultSet

    Private ReadOnly _DataSet As DataSet

    Public Sub New(dataSet As DataSet)
      _DataSet = dataSet
    End Sub

    Public Function Unpack() As DataSet Implements Interfaces.IResultSet.Unpack
      Return _DataSet
    End Function
  End Class
End Namespace
