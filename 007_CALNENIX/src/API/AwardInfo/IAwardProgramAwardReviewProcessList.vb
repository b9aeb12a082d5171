' Typed collection of review-stage records, the type IAwardProgram.ReviewProcessList returns. It
' shadows the base indexer to return IAwardProgramAwardReviewProcess, overloads Add, AddNew and
' Remove beside the inherited members, and offers CreateNew for a new stage record.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramAwardReviewProcessList classes implement.
  ''' </summary>
  Public Interface IAwardProgramAwardReviewProcessList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)
  End Interface
End Namespace
