Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMaps classes implement.
  ''' </summary>
  Public Interface IApplicationSfMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
