' Read-only per-product row that combines catalog status, order availability and active flags, and
' ecommerce window dates with a review total and an average star value.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingSummaryView classes implement.
  ''' </summary>
  Public Interface IProductStarRatingSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ''' <summary>
    ''' Status is offered both as an ICode and as its String form.
    ''' </summary>
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusCodeString() As String
    ReadOnly Property AvailableToOrdersFlag() As Boolean
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property EcommerceFlag() As Boolean
    ReadOnly Property EcommerceBeginDate() As Date
    ReadOnly Property EcommerceEndDate() As Date
    ReadOnly Property TotalReviews() As Integer
    ''' <summary>
    ''' AverageStars is Decimal while TotalReviews is Integer, so a fractional average such as 4.5
    ''' can be carried.
    ''' </summary>
    ReadOnly Property AverageStars() As Decimal
  End Interface
End Namespace
