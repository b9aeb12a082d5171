' Declares the typed collection of control events. It shadows the base indexer and replaces add,
' create and remove with members typed to IMetadataControlEvent.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataControlEvents classes implement.
  ''' </summary>
  Public Interface IMetadataControlEvents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows, so events(i) returns IMetadataControlEvent directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataControlEvent
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataControlEvent) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataControlEvent
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataControlEvent
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataControlEvent)
  End Interface
End Namespace
