' Declares one link shown for a product, with its URL type, label, description, path, placement,
' sort order, and active and web-enabled flags. MoveSortOrderUp and MoveSortOrderDown take no
' arguments.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedLink classes implement.
  ''' </summary>
  Public Interface IProductRelatedLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductRelatedLinkId() As Long
    Property ProductId() As Long
    Property UrlType() As CALNENIX.API.Core.ICode
    Property DisplayLabel() As String
    Property Description() As String
    Property UrlPath() As String
    Property WebEnabledFlag() As Boolean
    Property PlacementCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' ConcurrencyId is typed String here, while the sibling interfaces type it as Long or Int64.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    Property SortOrder() As Integer
    Property ActiveFlag() As Boolean
    Property Subsystem() As CALNENIX.API.Core.ICode
    Sub MoveSortOrderDown()
    Sub MoveSortOrderUp()
  End Interface
End Namespace
