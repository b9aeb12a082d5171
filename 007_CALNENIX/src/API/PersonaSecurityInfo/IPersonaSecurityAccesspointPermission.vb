' Contract for one access point permission row linking a GroupId to an AccesspointCode within an
' organization and unit. It has read-only links back to the access point and group records.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityAccesspointPermission classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityAccesspointPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property GroupId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property AccesspointCode() As String
    ReadOnly Property AccesspointInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint
    ReadOnly Property GroupInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup
    ''' <summary>
    ''' GroupName and AccesspointDescription are read-only Strings offered beside the linked
    ''' AccesspointInfo and GroupInfo objects.
    ''' </summary>
    ReadOnly Property GroupName() As String
    ReadOnly Property AccesspointDescription() As String
    ''' <summary>
    ''' IsObjectStateAdded has only a getter and reports a Boolean.
    ''' </summary>
    ReadOnly Property IsObjectStateAdded() As Boolean
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
  End Interface
End Namespace
