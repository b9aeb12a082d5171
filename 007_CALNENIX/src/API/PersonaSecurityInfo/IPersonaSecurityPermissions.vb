Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPermissions classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission
  End Interface
End Namespace
