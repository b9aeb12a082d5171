' Defines a read-only view of one security user. It covers identity, status flags, login and
' logout times, contact and fax addresses, password-change state, audit stamps and organization
' scope. Every member is ReadOnly, so a caller holding this interface can read a user's record but
' can't change it through this interface. IPersonaSecurityUserByUserViewList hands out items of
' this type.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserByUserView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserByUserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserId() As String
    ReadOnly Property UserName() As String
    ReadOnly Property Description() As String
    ReadOnly Property ActiveFlag() As Boolean
    ''' <summary>
    ''' This and LastLogoutDatetime are non-nullable DateTime values, so an absent time can't come
    ''' back as Nothing; any "not set" case has to be carried by some real DateTime value.
    ''' </summary>
    ReadOnly Property LastLoginDatetime() As DateTime
    ReadOnly Property LastLogoutDatetime() As DateTime
    ReadOnly Property SegmentControlFlag() As Boolean
    ReadOnly Property LanguageCode() As String
    ReadOnly Property SuperUserFlag() As Boolean
    ReadOnly Property BroadcastUserId() As String
    ReadOnly Property BroadcastPassword() As String
    ReadOnly Property EmailAddress() As String
    ReadOnly Property ReplyToEmailAddress() As String
    ReadOnly Property FaxEmailAddress() As String
    ReadOnly Property FaxName() As String
    ReadOnly Property PasswordChangeReqFlag() As Boolean
    ReadOnly Property LastPasswordChangeDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    ReadOnly Property OrganizationUnitIdString() As String
    ReadOnly Property OrganizationId() As CALNENIX.API.Core.ICode
    ReadOnly Property OrganizationIdString() As String
    ReadOnly Property NetworkId() As String
  End Interface
End Namespace
