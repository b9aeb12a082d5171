' Typed collection of user groups built on IBusinessObjectCollection. It offers typed indexing, a
' three-key Fill, Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityUserGroups classes implement.
  ''' </summary>
  Public Interface ISecurityUserGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityUserGroup
    ''' <summary>
    ''' These parameters have no ByVal keyword, which VB treats as ByVal. Fill takes OrganizationId,
    ''' OrganizationUnitId and UserGroup in that order.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserGroup As String)
    Overloads Function Add(Item As CALNENIX.API.SecurityInfo.ISecurityUserGroup) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityUserGroup
    ''' <summary>
    ''' CreateNew and AddNew both return a typed user group.
    ''' </summary>
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityUserGroup
    Overloads Sub Remove(Item As CALNENIX.API.SecurityInfo.ISecurityUserGroup)
  End Interface
End Namespace
