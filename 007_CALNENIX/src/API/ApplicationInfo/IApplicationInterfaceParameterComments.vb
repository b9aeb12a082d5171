' One comment record for an interface parameter. It is keyed by subsystem, interface name and
' parameter name, and carries read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterComments classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterComments
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property ParameterName() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' InterfaceName is declared last but forms part of the same key as Subsystem and
    ''' ParameterName.
    ''' </summary>
    Property InterfaceName() As String
  End Interface
End Namespace
