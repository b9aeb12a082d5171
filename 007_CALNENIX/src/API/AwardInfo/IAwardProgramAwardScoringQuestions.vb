' Typed collection of scoring questions, returned by IAwardProgram,
' IAwardProgramAwardReviewProcess and IAwardNomineeReviewer. It shadows the base indexer and
' overloads Add, AddNew and Remove with typed forms.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramAwardScoringQuestions classes implement.
  ''' </summary>
  Public Interface IAwardProgramAwardScoringQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion
    ''' <summary>
    ''' Fill is keyed by an Int64, the same type as the question's Long
    ''' AwardProgramAwardScoringQuestionId.
    ''' </summary>
    Overloads Sub Fill(ByVal AwardProgramAwardScoringQuestionId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestion)
  End Interface
End Namespace
