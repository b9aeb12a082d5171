Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph93ViewList classes implement.
  ''' </summary>
  Public Interface IBPAParagraph93ViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
