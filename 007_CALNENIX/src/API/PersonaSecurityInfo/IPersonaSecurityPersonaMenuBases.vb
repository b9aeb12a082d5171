Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMenuBases classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMenuBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
