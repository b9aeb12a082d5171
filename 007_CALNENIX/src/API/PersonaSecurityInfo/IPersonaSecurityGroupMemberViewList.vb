' Declares collection members typed to IPersonaSecurityGroupMemberView. Unlike its sibling lists
' it adds no Shadows Item, so indexing goes through whatever IBusinessObjectCollection itself
' declares.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupMemberViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberView
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberView)
  End Interface
End Namespace
