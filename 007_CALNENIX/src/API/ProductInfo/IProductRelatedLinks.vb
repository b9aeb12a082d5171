Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedLinks classes implement.
  ''' </summary>
  Public Interface IProductRelatedLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
