' Typed collection of SEO metadata entries, with a Fill overload keyed by product and name beside
' the usual typed add, create and remove members.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSEOMetadataList classes implement.
  ''' </summary>
  Public Interface IProductSEOMetadataList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductSEOMetadata
    ''' <summary>
    ''' Fill takes a product ID and a metadata name together, so callers must supply both.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal Name As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductSEOMetadata) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductSEOMetadata
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductSEOMetadata
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductSEOMetadata)
  End Interface
End Namespace
