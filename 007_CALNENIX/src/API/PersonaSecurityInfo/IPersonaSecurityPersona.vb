' Declares a persona: a code and description scoped by organization and unit, with audit stamps,
' user assignments, menu trees and home-page settings. AssignUser, UnAssignUser and their All
' variants change membership, and Members, AllUsers and MemberUserViewOnly read it back. Menus
' exist at two levels. Persona menus are filled by organization, unit and persona code, while base
' menus are filled by persona code alone, and each level has All and Ordered views.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersona classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersona
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonaDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PersonaCode() As String
    ReadOnly Property Members() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers
    ReadOnly Property AllUsers() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers
    ''' <summary>
    ''' Unlike IPersonaSecurityPersonaMember, which holds organization and unit ids as strings, this
    ''' interface types them as ICode.
    ''' </summary>
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    ReadOnly Property AllPersonaMenus() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus
    ReadOnly Property MemberMenus() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus
    ReadOnly Property MemberUserViewOnly() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList
    ReadOnly Property AllPersonaMenusBase() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases
    ''' <summary>
    ''' The Ordered properties return List(Of IBusinessObject), so callers must cast each item back
    ''' to the menu type.
    ''' </summary>
    ReadOnly Property OrderedAllPersonaMenus() As List(Of CALNENIX.API.Core.IBusinessObject)
    ReadOnly Property OrderedAllPersonaMenusBase() As List(Of CALNENIX.API.Core.IBusinessObject)
    Property DashboardURL() As String
    Property SuppressTaskFlag() As Boolean
    ReadOnly Property BusinessIntelligenceDashboardReports() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReports
    ReadOnly Property RelatedSecurityGroup() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup
    Property UseSimpleCusCentral() As Boolean
    Property HomePageType() As CALNENIX.API.Core.ICode
    Property HomePage() As CALNENIX.API.Core.ICode
    Sub AssignUser(ByVal UserId As String)
    Sub UnAssignUser(ByVal UserId As String)
    Sub UnAssignUserAll()
    Sub AssignUserAll()
    Sub FillPersonaMenu(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal PersonaCode As String)
    ''' <summary>
    ''' Takes a target MenuId and a SourceMenuId and returns a Long. AssignMenusBase has the same
    ''' shape for base menus.
    ''' </summary>
    Function AssignMenus(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
    Sub DeleteMenus(ByVal MenuId As Long)
    Sub FillPersonaMenuBase(ByVal PersonaCode As String)
    Function AssignMenusBase(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long
    Function ResetMenubarToBaseConfiguration() As Boolean
    Function GetApplicationNames() As ArrayList
    Function GetOtherCommandNames() As ArrayList
  End Interface
End Namespace
