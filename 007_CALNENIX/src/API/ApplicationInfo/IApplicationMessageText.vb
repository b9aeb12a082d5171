' One message text record. It is keyed by subsystem, a Long message id and a language, and carries
' read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMessageText classes implement.
  ''' </summary>
  Public Interface IApplicationMessageText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    ''' <summary>
    ''' MessageId is a Long, so ids beyond the Integer range fit.
    ''' </summary>
    Property MessageId() As Long
    Property Language() As String
    Property MessageText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
