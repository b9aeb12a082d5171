' Records one event in a submission's review history. It holds the event code and date, a sequence
' number, and the reviewer customer pair. It also holds previous and new external and internal
' status codes plus a new assignment status code, each with a String twin.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionActivity classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionActivityId() As Long
    Property AbstractSubmissionId() As Long
    Property ReviewProcessEventCode() As CALNENIX.API.Core.ICode
    Property ReviewProcessEventCodeString() As String
    Property ReviewProcessEventDate() As Date
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property ReviewProcessSequence() As Integer
    Property ReviewerMasterCustomerId() As String
    Property ReviewerSubCustomerId() As Integer
    ''' <summary>
    ''' Previous and new values are separate settable properties, so nothing in the interface checks
    ''' that they differ or that a previous value matches the submission's status.
    ''' </summary>
    Property PreviousExternalStatusCode() As CALNENIX.API.Core.ICode
    Property PreviousExternalStatusCodeString() As String
    Property NewExternalStatusCode() As CALNENIX.API.Core.ICode
    Property NewExternalStatusCodeString() As String
    Property PreviousInternalStatusCode() As CALNENIX.API.Core.ICode
    Property PreviousInternalStatusCodeString() As String
    Property NewInternalStatusCode() As CALNENIX.API.Core.ICode
    Property NewInternalStatusCodeString() As String
    Property NewAssignmentStatusCode() As CALNENIX.API.Core.ICode
    Property NewAssignmentStatusCodeString() As String
  End Interface
End Namespace
