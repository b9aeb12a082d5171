' Declares a user account: id, password, name, description, Boolean active flag, last login and
' logout times, read-only audit fields, and the user's group memberships and options as
' collections.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUser classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUser
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property Password() As String
    Property UserName() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property LastLoginDateTime() As DateTime
    Property LastLogoutDateTime() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Decimal
    ''' <summary>
    ''' GroupMembers uses the same collection type as IRoleBasedSecurityGroup.Members.
    ''' </summary>
    ReadOnly Property GroupMembers() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers
    ReadOnly Property RoleBasedUserOptions() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUserOptions
  End Interface
End Namespace
