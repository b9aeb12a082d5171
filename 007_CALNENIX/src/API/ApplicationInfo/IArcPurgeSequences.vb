Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeSequences classes implement.
  ''' </summary>
  Public Interface IArcPurgeSequences
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
