Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPermissions classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
