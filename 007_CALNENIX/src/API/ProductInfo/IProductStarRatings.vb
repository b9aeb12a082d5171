Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatings classes implement.
  ''' </summary>
  Public Interface IProductStarRatings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
