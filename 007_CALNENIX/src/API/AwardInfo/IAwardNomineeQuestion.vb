' Contract for one nominee's answer to an award question. It holds keys tying the answer to an
' organization, award and nomination, plus the answer text with its date, subcode and comment. A
' read-only QuestionInfo returns the IAwardProgramQuestion it answers.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeQuestion classes implement.
  ''' </summary>
  Public Interface IAwardNomineeQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardNomineeResponseId() As Long
    Property AwardId() As Long
    Property AwardNomineeNominationId() As Long
    Property Response() As String
    ReadOnly Property QuestionDescription() As String
    ReadOnly Property QuestionInfo() As CALNENIX.API.AwardInfo.IAwardProgramQuestion
    Property SortOrder() As Integer
    Property ResponseDate() As Date
    Property ResponseSubcode() As String
    Property ResponseComment() As String
  End Interface
End Namespace
