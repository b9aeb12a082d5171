Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserFavoriteApplications classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserFavoriteApplications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
