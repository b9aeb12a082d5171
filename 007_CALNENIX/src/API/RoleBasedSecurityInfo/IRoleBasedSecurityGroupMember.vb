' Declares the link between one user and one group, with its own UniqueId, and gives the object
' permissions reachable from that membership.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityGroupMember classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityGroupMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UniqueId() As String
    Property GroupId() As String
    Property UserId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a Decimal in each security interface here, unlike the Int64 used by the
    ''' reporting ones.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Decimal
    ReadOnly Property ObjectPermissions() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions
  End Interface
End Namespace
