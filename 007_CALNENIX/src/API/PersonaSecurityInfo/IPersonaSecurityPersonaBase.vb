' Declares a persona record with no organization or unit scope: code, description, active flag and
' audit stamps. These are the same fields IPersonaSecurityPersona carries apart from its scope,
' users and menus.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaBase classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonaDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PersonaCode() As String
  End Interface
End Namespace
