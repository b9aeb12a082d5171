' Declares one user's assignment to a persona within an organization and unit. The keys can be
' set, while the display names and the resolved persona and user objects are read-only.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMember classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property PersonaCode() As String
    ReadOnly Property UserName() As String
    ReadOnly Property PersonaDescription() As String
    ReadOnly Property PersonaInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona
    ReadOnly Property UserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ReadOnly Property IsObjectStateAdded() As Boolean
    ''' <summary>
    ''' IsDefaultPersona can be set, unlike IsObjectStateAdded, so callers can mark or clear the
    ''' default persona through this contract.
    ''' </summary>
    Property IsDefaultPersona() As Boolean
  End Interface
End Namespace
