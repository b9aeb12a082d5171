' Describes one subsystem dimension row: a read-only String key, settable subsystem code and name,
' and read-only audit and concurrency fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimSubsystem classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimSubsystem
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property SubsystemKey() As String
    Property Subsystem() As String
    Property SubsystemName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
