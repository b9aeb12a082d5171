Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupMemberView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
