' Describes one reviewer's scoring of a nominee against an award scoring question, linked by
' award, question, nominee, nominee-reviewer and reviewer ids. It holds the answer text, subcode
' and date, comments and an Integer score. It also exposes the related nominee and question
' objects, read-only audit fields and two scoring functions.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardReviewerScoring classes implement.
  ''' </summary>
  Public Interface IAwardReviewerScoring
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardReviewerScoringId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardId() As Long
    Property AwardProgramAwardScoringQuestionId() As Long
    Property AwardNomineeId() As Long
    Property AwardNomineeReviewerId() As Long
    Property AwardReviewerId() As Long
    Property ReviewStageCode() As CALNENIX.API.Core.ICode
    Property ReviewStageCodeString() As String
    Property ScoringAnswerText() As String
    Property ScoringAnswerSubcode() As String
    Property ScoringAnswerDate() As Date
    Property ScoringComments() As String
    Property Score() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Nominee() As CALNENIX.API.AwardInfo.IAwardNominee
    ReadOnly Property ReviewerQuestion() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion
    ReadOnly Property UseScoreInCalculation() As Boolean
    ''' <summary>
    ''' CalculateScore returns one Integer and GetScores returns an Integer array.
    ''' UseScoreInCalculation is read-only, so callers cannot switch it through this interface.
    ''' </summary>
    Function CalculateScore() As Integer
    Function GetScores() As Integer()
  End Interface
End Namespace
