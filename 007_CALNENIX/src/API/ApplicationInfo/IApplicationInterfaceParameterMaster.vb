' One interface parameter master record per organization, unit and interface. It exposes its
' detail rows and IMS roles as read-only collections and carries read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterMaster classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' InterfaceName is an ICode here, while the parameter and comment contracts hold it as a plain
    ''' String.
    ''' </summary>
    Property InterfaceName() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property InterfaceExt() As String
    ''' <summary>
    ''' Details and IMSRoles are read-only. Callers change their contents through the returned
    ''' collections.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetails
    ReadOnly Property IMSRoles() As CALNENIX.API.ApplicationInfo.IApplicationIMSRoles
  End Interface
End Namespace
