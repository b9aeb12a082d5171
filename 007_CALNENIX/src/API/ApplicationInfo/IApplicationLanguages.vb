Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationLanguages classes implement.
  ''' </summary>
  Public Interface IApplicationLanguages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
