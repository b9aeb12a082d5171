' One form-event metadata record. It holds a form name and a parent form name, an event code and
' its script text, read-only audit fields, and a settable submitted flag.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataFormEvent classes implement.
  ''' </summary>
  Public Interface IMetadataFormEvent
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FormName() As String
    Property ParentForm() As String
    ''' <summary>
    ''' The event is exposed as an ICode object here, while IMetadataFormEvents.Fill takes the same
    ''' code as a plain string.
    ''' </summary>
    Property FormeventCode() As CALNENIX.API.Core.ICode
    Property EventScript() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SubmittedFlag() As Boolean
  End Interface
End Namespace
