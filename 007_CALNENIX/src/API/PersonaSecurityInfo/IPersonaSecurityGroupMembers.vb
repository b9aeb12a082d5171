' Declares a typed collection of IPersonaSecurityGroupMember links. It is the type that both
' IPersonaSecurityUser.MemberGroups and IPersonaSecurityOrganizationMember.MemberGroups return.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupMembers classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base indexer by name, so the narrower return type is seen only through
    ''' a reference of this interface type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember)
  End Interface
End Namespace
