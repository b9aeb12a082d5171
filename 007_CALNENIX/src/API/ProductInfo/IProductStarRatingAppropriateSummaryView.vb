Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingAppropriateSummaryView classes implement.
  ''' </summary>
  Public Interface IProductStarRatingAppropriateSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductId() As Long
    ReadOnly Property TotalReviews() As Integer
    ReadOnly Property AverageStars() As Decimal
  End Interface
End Namespace
