' Typed collection of group members with add, create and remove members. It declares no typed
' Item, so indexing uses the members inherited from IBusinessObjectCollection.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityGroupMembers classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityGroupMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember
    Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMember)
  End Interface
End Namespace
