Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOrganizationMembers classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOrganizationMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember
  End Interface
End Namespace
