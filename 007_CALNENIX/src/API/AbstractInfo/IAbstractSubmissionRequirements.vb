Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionRequirements classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionRequirements
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
