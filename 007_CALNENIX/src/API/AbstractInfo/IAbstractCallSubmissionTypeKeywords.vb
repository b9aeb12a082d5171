Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeKeywords classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeKeywords
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
