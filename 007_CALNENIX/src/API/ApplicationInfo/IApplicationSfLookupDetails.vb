Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfLookupDetails classes implement.
  ''' </summary>
  Public Interface IApplicationSfLookupDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
