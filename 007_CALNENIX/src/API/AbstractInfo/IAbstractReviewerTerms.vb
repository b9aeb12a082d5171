Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerTerms classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerTerms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
