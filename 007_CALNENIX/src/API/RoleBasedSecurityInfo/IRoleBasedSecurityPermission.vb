' Declares a permission with id, name and String active flag, read-only audit fields, and the
' object permissions that use it through ObjectPermissions.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityPermission classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PermissionId() As String
    Property PermissionName() As String
    Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Decimal
    ReadOnly Property ObjectPermissions() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermissions
  End Interface
End Namespace
