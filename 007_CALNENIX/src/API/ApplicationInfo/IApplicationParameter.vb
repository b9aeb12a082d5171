' Contract for a named application parameter whose value is held as a String. It also carries a
' description, comments, a subsystem given both as ICode and as String, and read-only audit
' fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationParameter classes implement.
  ''' </summary>
  Public Interface IApplicationParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ParameterName() As String
    Property ParameterValue() As String
    Property Description() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
  End Interface
End Namespace
