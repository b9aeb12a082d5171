Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerProductInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerProductInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerProductInfoView
  End Interface
End Namespace
