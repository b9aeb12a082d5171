Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganization classes implement.
  ''' </summary>
  Public Interface IApplicationOrganization
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
