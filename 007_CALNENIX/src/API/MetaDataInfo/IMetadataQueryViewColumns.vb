Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataQueryViewColumns classes implement.
  ''' </summary>
  Public Interface IMetadataQueryViewColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the inherited indexer, so items come back typed as
    ''' IMetadataQueryViewColumn.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumn
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumn
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumn)
  End Interface
End Namespace
