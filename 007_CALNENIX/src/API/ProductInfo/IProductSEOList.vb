Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSEOList classes implement.
  ''' </summary>
  Public Interface IProductSEOList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection, CALNENIX.API.ProductInfo.IProductSEOCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductSEO) As Integer
  End Interface
End Namespace
