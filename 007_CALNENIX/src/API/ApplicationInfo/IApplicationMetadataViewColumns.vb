Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMetadataViewColumns classes implement.
  ''' </summary>
  Public Interface IApplicationMetadataViewColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
