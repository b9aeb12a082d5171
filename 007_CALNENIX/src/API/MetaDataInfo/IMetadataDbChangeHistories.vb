Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataDbChangeHistories classes implement.
  ''' </summary>
  Public Interface IMetadataDbChangeHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
