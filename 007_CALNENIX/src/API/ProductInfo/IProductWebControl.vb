' Holds a product's web storefront settings: active, taxable, cart and ecommerce flags with a date
' window, short and long text references, promotion and feature scheduling, group sale price
' ranges, and three image slots with file names, byte arrays and alt texts. Images are handled
' through update and delete flags, SetProductImage and ClearProductImage keyed by
' ProductImageType, and LoadImageBytes. Text is added through AddShortText and AddLongText.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWebControl classes implement.
  ''' </summary>
  Public Interface IProductWebControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property ActiveFlag() As Boolean
    Property TaxableFlag() As Boolean
    Property AddToCartFlag() As Boolean
    Property EcommerceFlag() As Boolean
    ''' <summary>
    ''' The ecommerce begin and end values are DateTime, so they carry a time of day as well as a
    ''' date.
    ''' </summary>
    Property EcommerceBeginDate() As DateTime
    Property EcommerceEndDate() As DateTime
    ''' <summary>
    ''' Text IDs are stored as Long here, while WebShortText and WebLongText expose the matching
    ''' IProductText objects read-only.
    ''' </summary>
    Property WebLongTextId() As Long
    Property WebShortTextId() As Long
    Property SmallImageFileName() As String
    Property LargeImageFileName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property MembersOnlyFlag() As Boolean
    Property ProductUrl() As String
    ''' <summary>
    ''' Default rate structure and rate code are read-only strings, so they cannot be assigned
    ''' through this contract.
    ''' </summary>
    ReadOnly Property DefaultRateStructure() As String
    ReadOnly Property DefaultRateCode() As String
    Property SpecialPromoBeginDate() As DateTime
    Property SpecialPromoEndDate() As DateTime
    Property SpecialFeatureBeginDate() As DateTime
    Property SpecialFeatureEndDate() As DateTime
    ''' <summary>
    ''' Promotion and feature each have a flag, an Integer sort value, and begin and end DateTimes.
    ''' </summary>
    Property SpecialPromoFlag() As Boolean
    Property SpecialPromoSort() As Integer
    Property SpecialFeatureFlag() As Boolean
    Property SpecialFeatureSort() As Integer
    Property GraphicOnlyFlag() As Boolean
    Property RandomDisplayCounter() As Integer
    Property RequireLoginForPurchase() As Boolean
    Property AllowBillMeFlag() As Boolean
    ReadOnly Property WebShortText() As CALNENIX.API.ProductInfo.IProductText
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property WebLongText() As CALNENIX.API.ProductInfo.IProductText
    ''' <summary>
    ''' Four settable flags mark whether the large or small image needs an update or a delete, next
    ''' to settable full path strings for both sizes.
    ''' </summary>
    Property IsLargeImageUpdateRequired() As Boolean
    Property IsSmallImageUpdateRequired() As Boolean
    Property IsLargeImageDeleteRequired() As Boolean
    Property IsSmallImageDeleteRequired() As Boolean
    Property SmallImageFullPath() As String
    Property LargeImageFullPath() As String
    Property DisplayGroupSalePriceFlag() As Boolean
    ''' <summary>
    ''' Group comparison prices come as minimum and maximum Decimal pairs for list and member
    ''' prices, with a display flag and a GroupSaleEndDate.
    ''' </summary>
    Property MinimumGroupListComparisonPrice() As Decimal
    Property MaximumGroupListComparisonPrice() As Decimal
    Property MinimumGroupMemberComparisonPrice() As Decimal
    Property MaximumGroupMemberComparisonPrice() As Decimal
    Property GroupSaleEndDate() As DateTime
    Property WebShippingMessageCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Image bytes are held as Byte arrays, one per slot and size: default, Alt1 and Alt2, each
    ''' large and small, six in all. They match the six file name properties.
    ''' </summary>
    Property DefaultLargeImageBytes() As Byte()
    Property DefaultSmallImageBytes() As Byte()
    Property Alt1LargeImageBytes() As Byte()
    Property Alt1SmallImageBytes() As Byte()
    Property Alt2LargeImageBytes() As Byte()
    Property Alt2SmallImageBytes() As Byte()
    Property Alt1LargeImageFileName() As String
    Property Alt1SmallImageFileName() As String
    Property Alt2LargeImageFileName() As String
    Property Alt2SmallImageFileName() As String
    Property ShippableFlag() As Boolean
    Property AllowGroupPurchase() As Boolean
    Property ShowEmployeesToNonManagersFlag() As Boolean
    ''' <summary>
    ''' Alt text is set per slot, not per size: one string each for default, Alt1 and Alt2.
    ''' </summary>
    Property DefaultImageAltText() As String
    Property Alt1ImageAltText() As String
    Property Alt2ImageAltText() As String
    ''' <summary>
    ''' Both text methods take only the text and return the created IProductText, so the caller gets
    ''' the new object directly.
    ''' </summary>
    Function AddShortText(ByVal Text As String) As CALNENIX.API.ProductInfo.IProductText
    Function AddLongText(ByVal Text As String) As CALNENIX.API.ProductInfo.IProductText
    ''' <summary>
    ''' SetProductImage takes a path and a ProductImageType, while ClearProductImage takes only the
    ''' type; both return a Boolean.
    ''' </summary>
    Function SetProductImage(ByVal ImagePath As String, ByVal ImageType As CALNENIX.Enumerations.ProductImageType) As Boolean
    Function ClearProductImage(ByVal ImageType As CALNENIX.Enumerations.ProductImageType) As Boolean
    ''' <summary>
    ''' Takes no arguments and reports a Boolean result.
    ''' </summary>
    Function LoadImageBytes() As Boolean
  End Interface
End Namespace
