Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerSubmissionsViewList classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerSubmissionsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
