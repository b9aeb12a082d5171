Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAAddDrop classes implement.
  ''' </summary>
  Public Interface IBPAAddDrop
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
