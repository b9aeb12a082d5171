Namespace API.AbstractInfo
  ''' <summary>
  ''' The list of AbstractCallSubmissionTypeReviewProcess rows.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewProcessList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
