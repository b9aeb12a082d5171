' Typed collection of group privileges built on IBusinessObjectCollection. It offers typed
' indexing, Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityGroupPrivileges classes implement.
  ''' </summary>
  Public Interface ISecurityGroupPrivileges
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item makes privileges(i) return the typed privilege.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityGroupPrivilege)
  End Interface
End Namespace
