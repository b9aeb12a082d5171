' Declares a typed collection of IPersonaSecurityPersona, the type
' IPersonaSecurityOrganizationMember.AllPersonas returns. It declares no Shadows Item, so indexing
' uses the base collection's own indexer.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonas classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonas
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona)
  End Interface
End Namespace
