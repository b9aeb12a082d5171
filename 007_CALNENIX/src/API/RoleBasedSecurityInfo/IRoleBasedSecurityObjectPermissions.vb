' Typed collection of object permissions, reached from both IRoleBasedSecurityGroupMember and
' IRoleBasedSecurityPermission through their ObjectPermissions properties.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectPermissions classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermission
    ''' <summary>
    ''' Add and Remove omit ByVal, which Visual Basic assumes by default, so they pass the item the
    ''' same way as the other collections.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermission) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermission
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermission
    Overloads Sub Remove(Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectPermission)
  End Interface
End Namespace
