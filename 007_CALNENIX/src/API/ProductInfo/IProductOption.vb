' Declares one option link from a product to another product, through ProductId and
' OptionProductId; each side can be reached as an IProduct. Two option codes and two subcodes are
' each exposed as an ICode and as a matching String. SetOptionValues takes two option values
' together and returns a Boolean. The option product's parent, code, description and valid flag
' are settable alongside.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductOption classes implement.
  ''' </summary>
  Public Interface IProductOption
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductOptionId is a Decimal while the product ids are Long. IProductOptions.Fill takes the
    ''' same Decimal type as its key.
    ''' </summary>
    Property ProductOptionId() As Decimal
    Property ProductId() As Long
    Property OptionProductId() As Long
    Property ProductOption1Code() As CALNENIX.API.Core.ICode
    Property ProductOption1CodeString() As String
    Property ProductOption1Subcode() As CALNENIX.API.Core.ICode
    Property ProductOption1SubcodeString() As String
    Property ProductOption2Code() As CALNENIX.API.Core.ICode
    Property ProductOption2CodeString() As String
    Property ProductOption2Subcode() As CALNENIX.API.Core.ICode
    Property ProductOption2SubcodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OptionProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property OptionParentProduct() As String
    Property OptionProductCode() As String
    Property OptionProductDescription() As String
    Property OptionProductValidFlag() As Boolean
    Function SetOptionValues(ByVal Option1 As String, ByVal Option2 As String) As Boolean
  End Interface
End Namespace
