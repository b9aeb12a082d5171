' A typed collection of grid-column records. It declares no Fill and no typed Remove of its own.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataGridColumns classes implement.
  ''' </summary>
  Public Interface IMetadataGridColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so items come back typed as IMetadataGridColumn.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataGridColumn
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataGridColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataGridColumn
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataGridColumn
  End Interface
End Namespace
