' Contract for one security group scoped to an organization and unit. It covers the group's
' designer and tool rights as Boolean flags, its member users, its access points and its
' application permissions. Each relation offers a member view, a non-member or all-possible view,
' and Assign and UnAssign calls for one key or for all at once. Application permissions are filled
' per Application, changed per Application and PermissionCode, or saved in bulk from a DataTable.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroup classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property GroupId() As String
    Property GroupName() As String
    Property GroupDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Members and NonMembers are of different types, IPersonaSecurityGroupMembers and
    ''' IPersonaSecurityUsers.
    ''' </summary>
    ReadOnly Property Members() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers
    Property CanUseApplicationDesigner() As Boolean
    Property CanUseDatabaseDesigner() As Boolean
    Property CanPublishScreens() As Boolean
    ReadOnly Property MemberAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions
    ReadOnly Property NonMembers() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers
    ReadOnly Property NonMemberAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints
    ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
    ReadOnly Property AllApplications() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications
    ''' <summary>
    ''' MemberPermissions and NonMemberPermissions are DataViews, unlike the typed collections
    ''' around them.
    ''' </summary>
    ReadOnly Property MemberPermissions() As DataView
    ReadOnly Property NonMemberPermissions() As DataView
    ReadOnly Property AllPossibleMembers() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers
    ReadOnly Property AllAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are ICode objects with String companions here, whereas
    ''' the access point permission rows carry them as Strings.
    ''' </summary>
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationIdString() As String
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitIdString() As String
    ReadOnly Property MemberUserViewOnly() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList
    Property CanUseDebugTools() As Boolean
    Property CanUseVisualStyleDesigner() As Boolean
    Property CanUseWebDesigner() As Boolean
    Property CanUseUnifiedSearch() As Boolean
    Property CanUseWebServicesDesigner() As Boolean
    Property CanPublishWebServices() As Boolean
    ''' <summary>
    ''' AssignMember and UnAssignMember take a UserId, while the All variants take none.
    ''' </summary>
    Sub AssignMember(ByVal UserId As String)
    Sub AssignMemberAll()
    Sub UnAssignMember(ByVal UserId As String)
    Sub UnAssignMemberAll()
    ''' <summary>
    ''' The access point calls follow the same pattern, keyed by AccesspointCode.
    ''' </summary>
    Sub AssignAccesspoint(ByVal AccesspointCode As String)
    Sub AssignAccesspointAll()
    Sub UnAssignAccesspoint(ByVal AccesspointCode As String)
    Sub UnAssignAccesspointAll()
    ''' <summary>
    ''' FillApplicationPermissions takes only an Application. The single Assign and UnAssign calls
    ''' add a PermissionCode, and the All variants take only the Application.
    ''' </summary>
    Sub FillApplicationPermissions(ByVal Application As String)
    Sub AssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String)
    Sub AssignApplicationPermissionAll(ByVal Application As String)
    Sub UnAssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String)
    Sub UnAssignApplicationPermissionAll(ByVal Application As String)
    ''' <summary>
    ''' IsNewGroup is optional and defaults to False, so callers may omit it.
    ''' </summary>
    Sub SynchronizeWithBOEnvironment(Optional ByVal IsNewGroup As Boolean = False)
    ''' <summary>
    ''' Takes a whole DataTable and reports its outcome as a Boolean, as the application contract's
    ''' method of the same name does.
    ''' </summary>
    Function SaveApplicationPermissions(ByVal ApplicationPermissionsTable As DataTable) As Boolean
  End Interface
End Namespace
