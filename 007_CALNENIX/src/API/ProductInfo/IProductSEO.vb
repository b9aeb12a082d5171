' Holds the search-engine page settings for one product: a URL mask, title, description and
' keyword content, and a username. Audit fields are read-only, so only the implementation sets
' them.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSEO classes implement.
  ''' </summary>
  Public Interface IProductSEO
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property PageUrlMask() As String
    Property TitleContent() As String
    Property DescriptionContent() As String
    Property KeywordsContent() As String
    Property TwitterUsername() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As String
    ''' <summary>
    ''' Read-only reference to a child list, so callers change its entries through that list rather
    ''' than replacing it.
    ''' </summary>
    ReadOnly Property Metadata() As CALNENIX.API.ProductInfo.IProductSEOMetadataList
  End Interface
End Namespace
