Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOnlineReports classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOnlineReports
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
