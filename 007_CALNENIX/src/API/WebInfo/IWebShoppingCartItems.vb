' Cart collection contract that adds typed indexing and lookup helpers. The helpers return the
' base currency code, a symbol for a currency code, a description for a rate structure, and
' product view data for a product id and its qualified rate structures.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItems classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.WebInfo.IWebShoppingCartItem
    Function GetBaseCurrencyCode() As String
    Function GetCurrencySymbol(ByVal CurrencyCode As String) As String
    Function GetRateStructureDescription(ByVal RateStructure As String) As String
    Function GetProductInfo(ByVal ProductId As Long, ByVal QualifiedRateStructures As String) As CALNENIX.API.WebInfo.ICalmedorWebProductView
  End Interface
End Namespace
