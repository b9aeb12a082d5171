' Declares a link between one user and one security group within an organization and unit. The key
' ids can be set, while the user and group display names are read-only.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupMember classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupMember
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserName() As String
    ReadOnly Property GroupName() As String
    ReadOnly Property IsObjectStateAdded() As Boolean
    Property GroupId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserId() As String
  End Interface
End Namespace
