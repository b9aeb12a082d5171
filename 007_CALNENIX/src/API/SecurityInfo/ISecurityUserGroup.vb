' Describes a user group within an organization and organization unit, with a description and an
' AllowCompanyChangeFlag. Read-only members lead to the group's members, operation privileges,
' menu group access rows, code securities and query view securities.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityUserGroup classes implement.
  ''' </summary>
  Public Interface ISecurityUserGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserGroup() As String
    Property UserGroupDescription() As String
    Property AllowCompanyChangeFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' GroupMembers returns the same ISecurityGroupMembers type as ISecurityUser.GroupMembers, so
    ''' membership can be read from either the user or the group.
    ''' </summary>
    ReadOnly Property GroupMembers() As CALNENIX.API.SecurityInfo.ISecurityGroupMembers
    ReadOnly Property GroupPrivileges() As CALNENIX.API.SecurityInfo.ISecurityGroupPrivileges
    ''' <summary>
    ''' MenuGroupAccesss keeps the triple-s spelling used by the collection type.
    ''' </summary>
    ReadOnly Property MenuGroupAccesss() As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccesss
    ReadOnly Property ApplicationCodeSecurities() As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurities
    ReadOnly Property MetaDataQueryViewSecurities() As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities
  End Interface
End Namespace
