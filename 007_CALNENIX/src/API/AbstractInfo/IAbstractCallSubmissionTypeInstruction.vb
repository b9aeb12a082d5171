Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeInstruction classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeInstruction
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
