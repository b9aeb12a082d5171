Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetaDataRequiredFields classes implement.
  ''' </summary>
  Public Interface IMetaDataRequiredFields
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField) As Integer
  End Interface
End Namespace
