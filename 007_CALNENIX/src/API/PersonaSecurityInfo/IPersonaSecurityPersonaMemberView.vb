' Declares a read-only row that pairs a user with a persona and its description for display.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMemberView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserId() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property PersonaDescription() As String
    ReadOnly Property Selection() As String
    ReadOnly Property PersonaCode() As String
    ''' <summary>
    ''' DefaultFlag and Selection are strings while ActiveFlag is Boolean, so callers must read
    ''' their text instead of testing them directly.
    ''' </summary>
    ReadOnly Property DefaultFlag() As String
    ReadOnly Property ActiveFlag() As Boolean
  End Interface
End Namespace
