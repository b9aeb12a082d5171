' Declares the mobile display settings for one product: a begin and end date window, long and
' short text, and a URL. These can be read alongside the linked IProductMobileImage and IProduct.
' The dates, text and URL are settable. ActiveFlag, the four image sizes and the audit fields are
' read-only through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductMobileControl classes implement.
  ''' </summary>
  Public Interface IProductMobileControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property MobileBeginDate() As Date
    Property MobileEndDate() As Date
    Property MobileLongText() As String
    Property MobileShortText() As String
    Property ProductUrl() As String
    ''' <summary>
    ''' ActiveFlag is typed String, not Boolean, so it is read as text rather than as True or False.
    ''' </summary>
    ReadOnly Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property MobileImage() As CALNENIX.API.ProductInfo.IProductMobileImage
    ReadOnly Property SmallImageHeight() As Integer
    ReadOnly Property SmallImageWidth() As Integer
    ReadOnly Property LargeImageHeight() As Integer
    ReadOnly Property LargeImageWidth() As Integer
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace
