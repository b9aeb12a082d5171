Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionSpaceCredits classes implement.
  ''' </summary>
  Public Interface IExhibitionSpaceCredits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
