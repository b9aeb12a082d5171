' Records one evaluation of a submission reviewer, tying the reviewer, the evaluator and the
' call-level evaluation control to a criterion, a score code, a review date and comments, with
' read-only links back to the reviewer, the control and the submission.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionReviewerEvaluation classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionReviewerEvaluation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionReviewerEvaluationId() As Long
    Property AbstractSubmissionId() As Long
    Property AbstractSubmissionReviewerId() As Long
    ''' <summary>
    ''' Two separate customer pairs are carried, Reviewer and Evaluator, each a String master id
    ''' with an Integer sub id, so both halves of a pair must be set to name either party.
    ''' </summary>
    Property ReviewerMasterCustomerId() As String
    Property ReviewerSubCustomerId() As Integer
    Property AbstractCallSubmissionTypeReviewerEvaluationControlId() As Long
    Property ReviewerEvaluationCriterionDescription() As String
    Property ReviewerEvaluationCriterionCode() As CALNENIX.API.Core.ICode
    Property ReviewerEvaluationScoreCode() As CALNENIX.API.Core.ICode
    Property EvaluatorMasterCustomerId() As String
    Property EvaluatorSubCustomerId() As Integer
    Property ReviewDate() As Date
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionReviewerInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer
    ReadOnly Property AbstractCallSubmissionTypeReviewerEvaluationControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
  End Interface
End Namespace
