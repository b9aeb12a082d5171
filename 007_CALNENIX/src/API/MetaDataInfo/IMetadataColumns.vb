' Declares the typed collection of column metadata. Fill loads it by table, column and submitted
' flag, and the indexer and list members use IMetadataColumn.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataColumns classes implement.
  ''' </summary>
  Public Interface IMetadataColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataColumn
    ''' <summary>
    ''' The arguments match IMetadataColumn's TableName, ColumnName and SubmittedFlag.
    ''' </summary>
    Overloads Sub Fill(ByVal TableName As String, ByVal ColumnName As String, ByVal SubmittedFlag As Boolean)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataColumn
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataColumn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataColumn)
  End Interface
End Namespace
