Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnits classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
