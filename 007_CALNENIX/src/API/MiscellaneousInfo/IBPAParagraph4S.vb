Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph4S classes implement.
  ''' </summary>
  Public Interface IBPAParagraph4S
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4
  End Interface
End Namespace
