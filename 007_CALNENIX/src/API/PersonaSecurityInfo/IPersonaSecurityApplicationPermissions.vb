Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplicationPermissions classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplicationPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
