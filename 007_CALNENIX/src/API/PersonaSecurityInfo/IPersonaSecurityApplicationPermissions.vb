Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplicationPermissions classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplicationPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission
  End Interface
End Namespace
