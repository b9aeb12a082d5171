' Contract for one security access point, identified by AccesspointCode, and the groups permitted
' to it. MemberGroups returns permission rows that each pair a GroupId with an AccesspointCode.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityAccesspoint classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityAccesspoint
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AccesspointDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property AccesspointCode() As String
    ReadOnly Property MemberGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions
    ReadOnly Property AdministrativeFlag() As Boolean
    Property AvailableToDataServices() As Boolean
    ''' <summary>
    ''' AssignGroup and UnAssignGroup act on one GroupId, while the All variants take no argument.
    ''' </summary>
    Sub AssignGroup(ByVal GroupId As String)
    Sub AssignGroupAll()
    Sub UnAssignGroup(ByVal GroupId As String)
    Sub UnAssignGroupAll()
  End Interface
End Namespace
