' A typed collection of saved queries; it is the type that IMetadataQueryView.SavedQuerys returns.
' It offers typed indexing, adding, creating and removing, but declares no Fill.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataSavedQuerys classes implement.
  ''' </summary>
  Public Interface IMetadataSavedQuerys
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so items come back typed as IMetadataSavedQuery.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataSavedQuery
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQuery) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQuery
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQuery
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQuery)
  End Interface
End Namespace
