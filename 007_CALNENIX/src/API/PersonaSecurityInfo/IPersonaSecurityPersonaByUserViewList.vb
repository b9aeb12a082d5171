Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaByUserViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaByUserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
