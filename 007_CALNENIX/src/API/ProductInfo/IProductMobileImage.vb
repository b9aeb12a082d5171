' Declares the small and large mobile images of one product, each held as a String property. Its
' audit fields are read-only through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductMobileImage classes implement.
  ''' </summary>
  Public Interface IProductMobileImage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property BitmapSmallImage() As String
    Property BitmapLargeImage() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
