' Declares a typed collection of IProductMobileControl items that is filled by product id. Its
' Default Shadows Item indexer hides the base indexer, so indexing through this interface returns
' IProductMobileControl directly.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductMobileControls classes implement.
  ''' </summary>
  Public Interface IProductMobileControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductMobileControl
    Overloads Sub Fill(ProductId As Long)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductMobileControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductMobileControl
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductMobileControl
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductMobileControl)
  End Interface
End Namespace
