' Declares a typed collection of IPersonaSecurityGroup, which
' IPersonaSecurityOrganizationMember.AllGroups returns. Its Fill takes a group id scoped by
' organization and unit.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroups classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup
    ''' <summary>
    ''' Declared with Overloads, so this three-string signature is added beside any Fill on the base
    ''' collection instead of hiding it.
    ''' </summary>
    Overloads Sub Fill(GroupId As String, OrganizationId As String, OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
  End Interface
End Namespace
