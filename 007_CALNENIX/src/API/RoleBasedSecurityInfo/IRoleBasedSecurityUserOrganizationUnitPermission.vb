' Declares one record pairing a user with an organization and unit, with active and default flags
' held as Strings, read-only audit fields and a Decimal ConcurrencyId.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityUserOrganizationUnitPermission classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityUserOrganizationUnitPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ActiveFlag() As String
    Property DefaultFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Decimal
  End Interface
End Namespace
