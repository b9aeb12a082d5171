Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjects
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
