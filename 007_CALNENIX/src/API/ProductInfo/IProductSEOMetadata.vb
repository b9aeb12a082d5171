' A single name-and-content metadata entry attached to a product's SEO record, with a settable key
' and value and read-only audit fields.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSEOMetadata classes implement.
  ''' </summary>
  Public Interface IProductSEOMetadata
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property Name() As String
    Property Content() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a String here, while several sibling types use Long.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
