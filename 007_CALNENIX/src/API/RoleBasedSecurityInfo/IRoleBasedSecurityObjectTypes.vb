' Typed collection of security object types. Fill takes a single TypeId, the same field the item
' exposes as TypeId.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectTypes classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows together make types(i) return the typed item instead of the base
    ''' collection's element.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType
    Overloads Sub Fill(ByVal TypeId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)
  End Interface
End Namespace
