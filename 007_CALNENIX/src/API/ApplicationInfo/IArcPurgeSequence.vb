Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeSequence classes implement.
  ''' </summary>
  Public Interface IArcPurgeSequence
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableSeqNumber() As Long
  End Interface
End Namespace
