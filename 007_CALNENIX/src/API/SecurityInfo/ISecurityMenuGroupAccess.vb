' Grants an Integer AccessPrivilege on one menu group to a UserGroup within an organization and
' organization unit.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuGroupAccess classes implement.
  ''' </summary>
  Public Interface ISecurityMenuGroupAccess
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserGroup() As String
    ''' <summary>
    ''' SecurityMenuGroupId is the Long that ties this row to an ISecurityMenuGroup.
    ''' </summary>
    Property SecurityMenuGroupId() As Long
    Property AccessPrivilege() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
