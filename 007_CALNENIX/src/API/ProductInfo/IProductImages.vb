' Declares a typed collection of IProductImage items. Default Shadows Item hides the base
' collection's indexer by name, so indexing through this interface returns an IProductImage
' without a cast. AddNew, CreateNew, Add and Remove all work on that same element type.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductImages classes implement.
  ''' </summary>
  Public Interface IProductImages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductImage
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductImage) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductImage
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductImage
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductImage)
  End Interface
End Namespace
