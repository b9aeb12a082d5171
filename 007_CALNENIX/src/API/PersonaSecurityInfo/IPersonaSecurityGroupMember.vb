Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupMember classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupMember
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserName() As String
    ReadOnly Property GroupName() As String
    ReadOnly Property IsObjectStateAdded() As Boolean
  End Interface
End Namespace
