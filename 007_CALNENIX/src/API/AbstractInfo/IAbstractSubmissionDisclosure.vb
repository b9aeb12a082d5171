' Holds one answer to a disclosure question on a submission. Long ids link it to the submission
' and the question control, and it has a settable QuestionText. The answer can be a subcode, a
' text or a date.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionDisclosure classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionDisclosure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionDisclosureId() As Long
    Property AbstractSubmissionId() As Long
    Property AbstractCallSubmissionTypeDisclosureQuestionControlId() As Long
    Property QuestionText() As String
    Property DisclosureAnswerSubcode() As CALNENIX.API.Core.ICode
    Property DisclosureAnswerText() As String
    Property DisclosureAnswerDate() As Date
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractCallSubmissionTypeDisclosureQuestionControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Property DisclosureCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' AnswerConsolidatedValue is read-only, as on IAbstractSubmissionAuthorDisclosure, so its
    ''' value comes from the implementation.
    ''' </summary>
    ReadOnly Property AnswerConsolidatedValue() As String
  End Interface
End Namespace
