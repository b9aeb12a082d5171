Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSearchDirectory classes implement.
  ''' </summary>
  Public Interface IApplicationSearchDirectory
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
