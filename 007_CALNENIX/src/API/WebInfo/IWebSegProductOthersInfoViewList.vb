Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSegProductOthersInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebSegProductOthersInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView
  End Interface
End Namespace
