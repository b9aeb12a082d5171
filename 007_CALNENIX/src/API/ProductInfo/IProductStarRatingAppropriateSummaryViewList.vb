' Typed collection of per-product review count and average star rows, declaring only a typed Add
' and CreateNew.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingAppropriateSummaryViewList classes implement.
  ''' </summary>
  Public Interface IProductStarRatingAppropriateSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateSummaryView) As Integer
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateSummaryView
  End Interface
End Namespace
