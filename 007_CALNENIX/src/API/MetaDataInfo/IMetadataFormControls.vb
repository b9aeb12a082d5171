' A typed collection of form-control metadata items. It narrows the general business-object
' collection to IMetadataFormControl for indexing, adding, creating and removing items.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataFormControls classes implement.
  ''' </summary>
  Public Interface IMetadataFormControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer, so indexing through this interface returns an
    ''' IMetadataFormControl without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataFormControl
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataFormControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataFormControl
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataFormControl
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataFormControl)
  End Interface
End Namespace
