' One scoring entry a submission reviewer makes against a call-level scoring control, holding the
' criterion description and code, an answer as a subcode or as text, a completion flag, a scoring
' code and comments.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionScoring classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionScoring
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionScoringId() As Long
    Property AbstractSubmissionId() As Long
    Property AbstractSubmissionReviewerId() As Long
    Property AbstractCallSubmissionTypeScoringControlId() As Long
    Property SubmissionScoringCriterionDescription() As String
    Property ScoringAnswerSubcode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    ReadOnly Property AbstractCallSubmissionTypeScoringControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl
    ''' <summary>
    ''' ScoringAnswerText sits beside ScoringAnswerSubcode, so an answer may be held as free text,
    ''' as a code, or both; this contract does not require either one.
    ''' </summary>
    Property ScoringAnswerText() As String
    Property ScoringCriterionCode() As CALNENIX.API.Core.ICode
    Property ScoringCompleteFlag() As Boolean
    Property ScoringCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
