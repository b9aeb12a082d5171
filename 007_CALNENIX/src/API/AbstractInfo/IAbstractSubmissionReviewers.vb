Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionReviewers classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer
  End Interface
End Namespace
