' Declares one relation from a product to another product through RelatedProductId. The relation
' type is set as an ICode or as a String, and the relation has start and expiration dates and a
' read-only IsActive. AddRelatedProductText takes text and returns an IProductText, while TextId
' and TextDefinition link the relation to product text. SkipRelatedProductValidation is a settable
' switch.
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
    Property ExpirationDate() As System.DateTime
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property ProductCode() As String
    Property RelatedProductId() As Long
    Property RelationTypeCode() As CALNENIX.API.Core.ICode
    Property SkipRelatedProductValidation() As Boolean
    Property StartDate() As System.DateTime
    ReadOnly Property TextDefinition() As CALNENIX.API.ProductInfo.IProductTextList
    Property TextId() As Long
    Property ProductId() As Long
  End Interface
End Namespace
