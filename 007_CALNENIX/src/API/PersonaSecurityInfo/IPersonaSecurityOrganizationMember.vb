' Declares one user's membership in an organization and unit, keyed by settable user, organization
' and unit ids. From that membership it exposes the assigned groups and personas and the full
' group and persona collections. It also exposes the resolved user, organization and unit objects.
' Two query functions return DataTable results for assigned applications and access points.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOrganizationMember classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOrganizationMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' MemberGroups and MemberPersonas return the assigned links. AllGroups and AllPersonas return
    ''' the full group and persona collection types.
    ''' </summary>
    ReadOnly Property MemberGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers
    ReadOnly Property MemberPersonas() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers
    Property DefaultFlag() As Boolean
    ReadOnly Property AllGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups
    ReadOnly Property AllPersonas() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas
    ReadOnly Property OrganizationName() As String
    ReadOnly Property OrganizationUnitName() As String
    ReadOnly Property UserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ''' <summary>
    ''' ForceFill is optional and defaults to False, so callers that leave it out get the False
    ''' path. The result is an untyped DataTable, so its column names are not checked at compile
    ''' time.
    ''' </summary>
    Function GetAssignedApplications(ByVal ApplicationType As String, Optional ByVal ForceFill As Boolean = False) As DataTable
    Function GetAssignedAccessPoints(Optional ByVal ForceFill As Boolean = False) As DataTable
  End Interface
End Namespace
