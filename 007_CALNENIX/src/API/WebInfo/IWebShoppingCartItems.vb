Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItems classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
