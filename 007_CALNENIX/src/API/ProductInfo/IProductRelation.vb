Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelation classes implement.
  ''' </summary>
  Public Interface IProductRelation
    Inherits CALNENIX.API.Core.IBusinessObject
    Function AddRelatedProductText(ByVal RelatedText As String) As CALNENIX.API.ProductInfo.IProductText
    Property Description() As String
    ReadOnly Property IsActive() As Boolean
    Property RelationTypeCodeString() As String
  End Interface
End Namespace
