' Contract for one award question, the record IAwardNomineeQuestion.QuestionInfo returns. It holds
' question type, text, whether a response is required, answer type, validation and default
' subcode, a character limit, and flags for multiple answers and comments. Each code is also
' available as a String.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramQuestion classes implement.
  ''' </summary>
  Public Interface IAwardProgramQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardQuestionId() As Long
    Property AwardId() As Long
    ''' <summary>
    ''' SortOrder is Long here, while the scoring-question and nominee-question records use Integer.
    ''' </summary>
    Property SortOrder() As Long
    Property QuestionTypeCode() As CALNENIX.API.Core.ICode
    Property Description() As String
    Property ResponseRequiredFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerValidationCode() As CALNENIX.API.Core.ICode
    Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' MaxCharactersCount and AllowMultipleAnswersFlag are spelled differently from
    ''' MaxCharacterCount and AllowMultipleResponsesFlag on IAwardProgramAwardScoringQuestion, so
    ''' code handling both question kinds cannot rely on matching member names.
    ''' </summary>
    Property MaxCharactersCount() As Integer
    Property AllowMultipleAnswersFlag() As Boolean
    Property AllowCommentsFlag() As Boolean
    ReadOnly Property WebQuestionDescription() As String
    ReadOnly Property IsValidationCodesRequired() As Boolean
    Property AnswerTypeCodeString() As String
    Property AnswerValidationCodeString() As String
    Property DefaultAnswerSubcodeString() As String
    Property QuestionTypeCodeString() As String
  End Interface
End Namespace
