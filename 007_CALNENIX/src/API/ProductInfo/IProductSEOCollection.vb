Namespace API.ProductInfo
  ''' <summary>
  ''' Members that ProductSEOList implements under this name; IProductSEOList inherits it.
  ''' </summary>
  Public Interface IProductSEOCollection
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductSEO
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductSEO)
  End Interface
End Namespace
