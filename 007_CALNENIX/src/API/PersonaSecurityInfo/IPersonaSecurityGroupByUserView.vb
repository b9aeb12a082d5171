' Declares a read-only row that pairs a user with a security group. Each row carries the group's
' designer and tool permission flags, its audit stamps and its organization scope. Every member is
' a ReadOnly property, so callers can read these rows but not change them through this contract.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupByUserView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupByUserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property UserId() As String
    ReadOnly Property GroupId() As String
    ReadOnly Property GroupName() As String
    ReadOnly Property GroupDescription() As String
    ''' <summary>
    ''' These flags are plain Booleans, so an implementer must turn any missing source value into
    ''' True or False itself.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property UseApplicationDesignerFlag() As Boolean
    ReadOnly Property UseDbDesignerFlag() As Boolean
    ReadOnly Property UseToolbarDesignerFlag() As Boolean
    ReadOnly Property PublishScreensFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property UseDebugToolsFlag() As Boolean
    ReadOnly Property UseStyleDesignerFlag() As Boolean
    ReadOnly Property UseWebDesignerFlag() As Boolean
  End Interface
End Namespace
