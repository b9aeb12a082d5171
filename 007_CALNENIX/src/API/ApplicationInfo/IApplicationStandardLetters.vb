Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationStandardLetters classes implement.
  ''' </summary>
  Public Interface IApplicationStandardLetters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
