Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramConditions classes implement.
  ''' </summary>
  Public Interface IAwardProgramConditions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
