Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingAppropriateViewList classes implement.
  ''' </summary>
  Public Interface IProductStarRatingAppropriateViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView) As Integer
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView
  End Interface
End Namespace
