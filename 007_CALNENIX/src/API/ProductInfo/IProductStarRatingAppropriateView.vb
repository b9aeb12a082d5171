' Read-only view of one review as displayed, with the reviewer reduced to a single name string.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingAppropriateView classes implement.
  ''' </summary>
  Public Interface IProductStarRatingAppropriateView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductStarRatingId() As Long
    ReadOnly Property ProductId() As Long
    ''' <summary>
    ''' Integer here, unlike the Decimal StarRating on IProductStarRating, so values read through
    ''' this view carry no fractional part.
    ''' </summary>
    ReadOnly Property StarRating() As Integer
    ReadOnly Property ReviewerName() As String
    ReadOnly Property ReviewDate() As DateTime
    ReadOnly Property Comments() As String
    ReadOnly Property RatingTitle() As String
  End Interface
End Namespace
