' One block of product text with a type code and a language, tied to its product and to a
' separately settable related product ID. It also reaches the product's web control record
' read-only.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductText classes implement.
  ''' </summary>
  Public Interface IProductText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductTextId() As Long
    Property ProductId() As Long
    ''' <summary>
    ''' Type and language each come as an ICode and as a settable String.
    ''' </summary>
    Property TextTypeCode() As CALNENIX.API.Core.ICode
    Property TextTypeCodeString() As String
    Property Text() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Language() As CALNENIX.API.Core.ICode
    Property LanguageString() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property WebControlInfo() As CALNENIX.API.ProductInfo.IProductWebControl
    ''' <summary>
    ''' Settable apart from ProductId, so a text can carry a second product's ID.
    ''' </summary>
    Property RelatedProductId() As Long
  End Interface
End Namespace
