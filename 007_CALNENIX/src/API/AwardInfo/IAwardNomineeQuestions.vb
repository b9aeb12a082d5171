Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeQuestions classes implement.
  ''' </summary>
  Public Interface IAwardNomineeQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeQuestion
  End Interface
End Namespace
