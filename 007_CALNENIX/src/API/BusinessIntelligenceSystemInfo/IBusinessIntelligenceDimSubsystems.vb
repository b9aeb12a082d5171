Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimSubsystems classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimSubsystems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
