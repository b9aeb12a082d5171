' Describes one login record for a user: workstation address, login and logout times and a success
' flag, all settable, with audit stamps that are readable only.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserLoginHistory classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserLoginHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, matching the Long id that
    ''' IPersonaSecurityUserLoginHistories.Fill takes.
    ''' </summary>
    Property PersonaSecurityUserLoginHistoryId() As Int64
    Property UserId() As String
    Property WorkStationIpAddress() As String
    Property LoginTimestamp() As DateTime
    Property LogoutTimestamp() As DateTime
    Property SuccessfulFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
