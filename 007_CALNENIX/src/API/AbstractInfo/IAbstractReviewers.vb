Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewers classes implement.
  ''' </summary>
  Public Interface IAbstractReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
