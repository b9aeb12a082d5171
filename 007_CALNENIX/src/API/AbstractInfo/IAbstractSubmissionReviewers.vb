Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionReviewers classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
