Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationMasters classes implement.
  ''' </summary>
  Public Interface IMetadataValidationMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
