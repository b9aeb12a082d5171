Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebProductInfoList classes implement.
  ''' </summary>
  Public Interface IWebProductInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebProductInfo
  End Interface
End Namespace
