' Declares a read-only row that pairs a user with a persona in an organization and unit. It
' includes the persona's description, active flag and audit stamps.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaByUserView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaByUserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserId() As String
    ReadOnly Property PersonaDescription() As String
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' Date is the Visual Basic keyword for System.DateTime, so these stamps have the same type as
    ''' those in IPersonaSecurityPersonaMember.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property PersonaCode() As String
  End Interface
End Namespace
