' Typed collection of advertiser review rows that redeclares the indexer, Add, AddNew, CreateNew
' and Remove with the IProductReviewAdvertiserView element type, so callers need no casts.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductReviewAdvertiserViewList classes implement.
  ''' </summary>
  Public Interface IProductReviewAdvertiserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so code holding only the base collection type still
    ''' gets the base indexer's return type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductReviewAdvertiserView
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductReviewAdvertiserView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductReviewAdvertiserView
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductReviewAdvertiserView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductReviewAdvertiserView)
  End Interface
End Namespace
