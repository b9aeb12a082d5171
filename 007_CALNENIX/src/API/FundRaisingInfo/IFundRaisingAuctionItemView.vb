' View row over an auction item. Its identifying and current values are read-only, while the New
' properties are settable, so a caller can place proposed catalog names, numbers, bid amounts and
' percentages beside the current ones.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemView classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property AuctionItemId() As String
    ReadOnly Property EventDetailId() As String
    ReadOnly Property MapCategory() As String
    ReadOnly Property MapType() As String
    ReadOnly Property ProcurementItem() As String
    ReadOnly Property CatalogName() As String
    ReadOnly Property CatalogNumber() As String
    ReadOnly Property AuctionTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AuctionTypeCodeString() As String
    ReadOnly Property StartingBidAmount() As Decimal
    ReadOnly Property MinBidAmount() As Decimal
    ''' <summary>
    ''' GuaranteedBidAmount is typed String here, while StartingBidAmount and MinBidAmount are
    ''' Decimal.
    ''' </summary>
    ReadOnly Property GuaranteedBidAmount() As String
    Property NewBidPercentage() As Decimal
    Property NewGtdBidPercentage() As Decimal
    Property NewCatalogNumber() As String
    Property NewCatalogName() As String
    Property NewMinBidAmount() As Decimal
    Property NewGtdBidAmount() As Decimal
    ''' <summary>
    ''' AuctionItemList is read-only and returns an IFundRaisingAuctionItems collection.
    ''' </summary>
    ReadOnly Property AuctionItemList() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems
  End Interface
End Namespace
