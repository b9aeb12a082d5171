Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph12S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph12S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
