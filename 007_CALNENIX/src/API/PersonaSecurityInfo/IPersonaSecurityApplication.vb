' Contract for one secured application and the groups granted permission codes on it. Group
' permissions can be read as MemberApplicationPermissions, through the AvailableGroups and
' AvailablePermissions collections, or as the PermittedGroups and NonPermittedGroups DataViews.
' They are changed one group at a time by GroupId and PermissionCode, for all groups at once per
' PermissionCode, or in bulk through SaveApplicationPermissions with a DataTable.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplication classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ApplicationDescription() As String
    Property ApplicationTypeCode() As CALNENIX.API.Core.ICode
    Property ApplicationTypeCodeString() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
    ReadOnly Property AvailablePermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermissions
    ReadOnly Property AvailableGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups
    ''' <summary>
    ''' PermittedGroups and NonPermittedGroups are DataViews rather than business object
    ''' collections.
    ''' </summary>
    ReadOnly Property PermittedGroups() As DataView
    ReadOnly Property NonPermittedGroups() As DataView
    Property IsStandAlone() As Boolean
    ReadOnly Property ApplicationMetaViews() As CALNENIX.API.ApplicationInfo.IApplicationMetadatasView
    Property OverrideSecurity() As Boolean
    ReadOnly Property OnlineReportInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReport
    ReadOnly Property OnlineReports() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports
    ReadOnly Property ReportingApplicationInfo() As CALNENIX.API.ReportingInfo.IReportingApplication
    ReadOnly Property AdministrativeFlag() As Boolean
    Property EnforceSegmentation() As Boolean
    Property AdvanceSearchFlag() As Boolean
    Property AllowUserViewFlag() As Boolean
    ''' <summary>
    ''' Assign and UnAssign take both a GroupId and a PermissionCode, while the All variants take
    ''' only the PermissionCode.
    ''' </summary>
    Sub AssignGroupPrivilege(GroupId As String, PermissionCode As String)
    Sub UnAssignGroupPrivilegeAll(PermissionCode As String)
    Sub AssignGroupPrivilegeAll(PermissionCode As String)
    Sub UnAssignGroupPrivilege(GroupId As String, PermissionCode As String)
    ''' <summary>
    ''' FillMemberGroups takes a PermissionCode, the same key the Assign and UnAssign members use.
    ''' </summary>
    Sub FillMemberGroups(PermissionCode As String)
    Sub SynchronizeWithBOEnvironment()
    ''' <summary>
    ''' SaveApplicationPermissions takes a whole DataTable and reports its outcome as a Boolean.
    ''' </summary>
    Function SaveApplicationPermissions(ApplicationPermissionsTable As DataTable) As Boolean
  End Interface
End Namespace
