Namespace API.Core
  Partial Friend NotInheritable Class DataSetMetadataContainer
    ''' <summary>
    ''' The metadata held for a table, or Nothing when none is held.
    ''' </summary>
    Public Shared Function GetMetadata(tableName As String) As DataSet
      Dim metadata As DataSet = Nothing
      _dataSetMetadataContainer.TryGetValue(tableName, metadata)
      Return metadata
    End Function
  End Class
End Namespace
