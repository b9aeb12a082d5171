Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationQuerys classes implement.
  ''' </summary>
  Public Interface IMetadataValidationQuerys
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataValidationQuery
  End Interface
End Namespace
