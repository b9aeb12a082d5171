' Typed collection of star rating summary rows, with a Fill by product ID and a typed indexer,
' add, create and remove members.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductStarRatingSummaryViewList classes implement.
  ''' </summary>
  Public Interface IProductStarRatingSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView
    ''' <summary>
    ''' ProductId has no ByVal keyword, which Visual Basic treats the same as ByVal.
    ''' </summary>
    Overloads Sub Fill(ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
  End Interface
End Namespace
