' Declares one permission setting that ties a namespace, object, group and permission id together,
' with active, allow and deny flags held as Strings and read-only audit fields.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectPermission classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property NamespaceId() As String
    Property ObjectId() As String
    Property GroupId() As String
    Property PermissionId() As String
    Property ActiveFlag() As String
    ''' <summary>
    ''' AllowFlag and DenyFlag are separate properties, so both can be set at once; this interface
    ''' does not say which takes effect.
    ''' </summary>
    Property AllowFlag() As String
    Property DenyFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Decimal
  End Interface
End Namespace
