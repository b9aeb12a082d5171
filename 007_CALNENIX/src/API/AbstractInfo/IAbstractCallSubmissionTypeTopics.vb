Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeTopics classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeTopics
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
