Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUserOrganizationUnitPermissions classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUserOrganizationUnitPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
