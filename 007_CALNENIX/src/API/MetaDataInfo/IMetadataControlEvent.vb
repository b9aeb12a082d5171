Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataControlEvent classes implement.
  ''' </summary>
  Public Interface IMetadataControlEvent
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
