' Typed collection of permissions with a Fill taking PermissionId; it declares no Add or
' CreateNew, only AddNew and Remove.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityPermissions classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission
    Overloads Sub Fill(ByVal PermissionId As String)
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission
    ''' <summary>
    ''' The brackets in [Item] only escape the name; the parameter is used like the unbracketed Item
    ''' in the other interfaces.
    ''' </summary>
    Overloads Sub Remove(ByVal [Item] As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityPermission)
  End Interface
End Namespace
