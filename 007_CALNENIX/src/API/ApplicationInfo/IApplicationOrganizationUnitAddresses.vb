Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAddresses classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAddresses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
