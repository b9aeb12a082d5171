Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelation classes implement.
  ''' </summary>
  Public Interface IProductRelation
    Inherits CALNENIX.API.Core.IBusinessObject
    Function AddRelatedProductText(ByVal RelatedText As String) As CALNENIX.API.ProductInfo.IProductText
    Property ExpirationDate() As System.DateTime
    Property ProductId() As Long
    Property RelatedProductId() As Long
    Property RelationTypeCodeString() As String
    Property StartDate() As System.DateTime
  End Interface
End Namespace
