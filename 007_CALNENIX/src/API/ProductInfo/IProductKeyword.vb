' Declares one keyword row for a product, with its own ProductKeywordId key and a ProductId link.
' Its audit fields are read-only through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductKeyword classes implement.
  ''' </summary>
  Public Interface IProductKeyword
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductKeywordId() As Int64
    Property ProductId() As Int64
    Property Keyword() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
