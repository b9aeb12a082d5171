Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominationReviewerViewList classes implement.
  ''' </summary>
  Public Interface IAwardNominationReviewerViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
