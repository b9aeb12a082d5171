' Declares a typed collection of IProductKeyword items, and its shadowing Item indexer returns
' that type.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductKeywords classes implement.
  ''' </summary>
  Public Interface IProductKeywords
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductKeyword
    ''' <summary>
    ''' Fill takes a keyword id rather than a product id. It is the same key the element exposes as
    ''' ProductKeywordId.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductKeywordId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductKeyword) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductKeyword
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductKeyword
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductKeyword)
  End Interface
End Namespace
