' Typed collection of IRoleBasedSecurityUser items with typed indexing, add, create and remove,
' and no Fill.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUsers classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUsers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes users(i) return the typed user; Shadows hides the inherited Item.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser
    Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser
    Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityUser)
  End Interface
End Namespace
