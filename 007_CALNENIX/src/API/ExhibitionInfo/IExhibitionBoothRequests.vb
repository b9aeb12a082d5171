Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionBoothRequests classes implement.
  ''' </summary>
  Public Interface IExhibitionBoothRequests
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
