Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionActivities classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
