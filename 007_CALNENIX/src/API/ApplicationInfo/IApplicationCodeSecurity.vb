' Defines the contract for one code security row scoped by subsystem, type, code, organization,
' organization unit and user group, with read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCodeSecurity classes implement.
  ''' </summary>
  Public Interface IApplicationCodeSecurity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property Type() As String
    ''' <summary>
    ''' The code is available both as an ICode and as a string.
    ''' </summary>
    Property Code() As CALNENIX.API.Core.ICode
    Property CodeString() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserGroup() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
