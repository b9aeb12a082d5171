Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitBroadcast classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitBroadcast
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
