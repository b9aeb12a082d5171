Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeSequence classes implement.
  ''' </summary>
  Public Interface IArcPurgeSequence
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
