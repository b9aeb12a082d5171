' Declares a rule, scoped by organization, unit and persona, that maps an original screen name to
' a screen to open. Each rule has a Long id, an active flag and audit stamps.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityScreenAlias classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityScreenAlias
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonaSecurityScreenAliasId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The persona can be set both as an ICode and as a plain string.
    ''' </summary>
    Property PersonaCode() As CALNENIX.API.Core.ICode
    Property PersonaCodeString() As String
    Property OriginalScreenName() As String
    Property ScreenToOpen() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
