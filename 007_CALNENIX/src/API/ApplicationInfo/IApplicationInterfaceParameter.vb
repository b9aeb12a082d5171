' One interface parameter scoped by organization, organization unit, interface name and subsystem.
' It holds a name and value, an encryption flag, three value components, a comments string and a
' comment collection, plus read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameter classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParameterName() As String
    Property ParameterValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property InterfaceName() As String
    ''' <summary>
    ''' ParameterComments returns IApplicationInterfaceParameterCommentes, which declares no members
    ''' beyond the base collection.
    ''' </summary>
    ReadOnly Property ParameterComments() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterCommentes
    ''' <summary>
    ''' Comments is a single writable string, separate from the ParameterComments collection.
    ''' </summary>
    Property Comments() As String
    Property Subsystem() As String
    ''' <summary>
    ''' EncryptedFlag marks whether ParameterValue is stored encrypted.
    ''' </summary>
    Property EncryptedFlag() As Boolean
    ''' <summary>
    ''' ParameterValueComponent1 to ParameterValueComponent3 are three extra writable string parts
    ''' alongside ParameterValue.
    ''' </summary>
    Property ParameterValueComponent1() As String
    Property ParameterValueComponent2() As String
    Property ParameterValueComponent3() As String
  End Interface
End Namespace
