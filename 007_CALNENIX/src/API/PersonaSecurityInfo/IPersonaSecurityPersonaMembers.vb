' Declares a typed collection of IPersonaSecurityPersonaMember links. A persona's Members returns
' it, and so does MemberPersonas on a user or on an organization member.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMembers classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so only a reference typed as this interface sees the
    ''' narrower return type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)
  End Interface
End Namespace
