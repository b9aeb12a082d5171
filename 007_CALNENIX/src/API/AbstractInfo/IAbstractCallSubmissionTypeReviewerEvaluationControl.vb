' Declares one reviewer evaluation criterion for a call and submission type. It holds an id,
' scope, order, description, the criterion code as an ICode and a String, comments, and read-only
' audit fields.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewerEvaluationControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewerEvaluationControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeReviewerEvaluationControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property ReviewerEvaluationCriterionSequence() As Integer
    Property ReviewerEvaluationCriterionDescription() As String
    Property ReviewerEvaluationCriterionCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ''' <summary>
    ''' DateTime is the same type as the Date used in sibling interfaces, so these audit fields
    ''' match across them.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property ReviewerEvaluationCriterionCodeString() As String
  End Interface
End Namespace
