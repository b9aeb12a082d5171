' Declares one scoring criterion for a call and submission type. It holds an id, scope, order and
' description, the criterion, answer type and scoring answer codes each as an ICode and a String,
' answer rules, comments and an active flag.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeScoringControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeScoringControl
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.Core.IMetadata
    ''' <summary>
    ''' The interface inherits both IBusinessObject and IMetadata, so an implementing class must
    ''' implement the members of both. No audit fields are declared here.
    ''' </summary>
    Property AbstractCallSubmissionTypeScoringControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerTypeCodeString() As String
    Property SubmissionScoringCriterionSequence() As Integer
    Property SubmissionScoringCriterionDescription() As String
    Property ScoringCriterionCode() As CALNENIX.API.Core.ICode
    Property ScoringCriterionCodeString() As String
    Property AllowCommentsFlag() As Boolean
    Property Comments() As String
    Property ScoringAnswerCode() As CALNENIX.API.Core.ICode
    Property ScoringAnswerCodeString() As String
    Property AnswerRequiredFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property MaxCharacterCount() As Long
    Property AllowMultipleAnswersFlag() As Boolean
  End Interface
End Namespace
