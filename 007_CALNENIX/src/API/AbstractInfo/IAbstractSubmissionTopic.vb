' One topic attached to an abstract submission, given as an ICode and as a Topic string, with
' PrimaryTopicFlag to mark the main topic and read-only change-tracking fields.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionTopic classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionTopic
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionId() As Long
    Property TopicCode() As CALNENIX.API.Core.ICode
    Property PrimaryTopicFlag() As Boolean
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Property Topic() As String
  End Interface
End Namespace
