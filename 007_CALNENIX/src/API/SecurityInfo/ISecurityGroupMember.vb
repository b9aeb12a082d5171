' Links a UserId to a UserGroup within an organization and organization unit.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityGroupMember classes implement.
  ''' </summary>
  Public Interface ISecurityGroupMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' UserId and UserGroup are plain settable Strings, not object references.
    ''' </summary>
    Property UserId() As String
    Property UserGroup() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
