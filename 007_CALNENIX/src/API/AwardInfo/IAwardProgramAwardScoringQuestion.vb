' Contract for one scoring question within an award's review stage. It holds stage and question
' type codes, sort order and text, and whether an answer is required. It also holds answer type,
' validation and default subcode, a character limit, flags allowing multiple responses and
' comments, and read-only audit fields. Answer type and validation also appear as String twins.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramAwardScoringQuestion classes implement.
  ''' </summary>
  Public Interface IAwardProgramAwardScoringQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardProgramAwardScoringQuestionId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardId() As Long
    Property ReviewStageCode() As CALNENIX.API.Core.ICode
    Property SortOrder() As Integer
    Property QuestionTypeCode() As CALNENIX.API.Core.ICode
    Property Description() As String
    Property AnswerRequiredFlag() As Boolean
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerValidationCode() As CALNENIX.API.Core.ICode
    Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode
    Property MaxCharacterCount() As Integer
    Property AllowMultipleResponsesFlag() As Boolean
    Property AllowCommentsFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The stage is held twice: as ReviewStageCode and as this Long id, the same type as
    ''' IAwardProgramAwardReviewProcess.AwardProgramAwardReviewProcessId.
    ''' </summary>
    Property AwardProgramAwardReviewProcessId() As Long
    Property AnswerTypeCodeString() As String
    Property AnswerValidationCodeString() As String
  End Interface
End Namespace
