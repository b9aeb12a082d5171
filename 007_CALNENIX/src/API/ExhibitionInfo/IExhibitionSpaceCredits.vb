Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionSpaceCredits classes implement.
  ''' </summary>
  Public Interface IExhibitionSpaceCredits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit
  End Interface
End Namespace
