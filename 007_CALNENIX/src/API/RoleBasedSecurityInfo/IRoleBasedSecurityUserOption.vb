' Declares per-user settings with a UserId: language, super-user and display flags, an Integer
' security level, broadcast credentials, reply-to and fax addresses, and read-only audit fields.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUserOption classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUserOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    ''' <summary>
    ''' Unlike the String flags of most other security interfaces, the flags here are Booleans.
    ''' </summary>
    Property SegmentControlFlag() As Boolean
    Property Language() As String
    Property SuperUserFlag() As Boolean
    Property ShowPortalFlag() As Boolean
    Property ShowWizardIntroFlag() As Boolean
    Property SecurityLevel() As Integer
    Property BroadcastUserId() As String
    Property BroadcastPassword() As String
    Property ReplyToEmailAddress() As String
    Property FaxEmailAddress() As String
    Property FaxName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Decimal
  End Interface
End Namespace
