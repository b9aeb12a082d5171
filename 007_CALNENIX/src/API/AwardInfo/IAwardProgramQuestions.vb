' Typed collection behind IAwardProgram.Questions, with a shadowed indexer returning
' IAwardProgramQuestion and typed Add, AddNew, CreateNew and Remove.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramQuestions classes implement.
  ''' </summary>
  Public Interface IAwardProgramQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramQuestion
    ''' <summary>
    ''' Fill takes one Long, matching the type of the question's own AwardQuestionId.
    ''' </summary>
    Overloads Sub Fill(ByVal AwardQuestionId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramQuestion) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramQuestion
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramQuestion
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramQuestion)
  End Interface
End Namespace
