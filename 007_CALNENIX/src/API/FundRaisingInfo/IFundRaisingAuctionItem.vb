' Contract for one auction item at a fund-raising event. It covers catalog identity, bid amounts,
' tax settings and descriptive text, and links to the event detail, product map, event master,
' registrant and product. Read-only ICodeList properties sit beside coded fields such as
' MapCategoryCode and AuctionTypeCode. The components collection gathers the parts that make up
' the item, and EventDetailInfo and ProductMapInfo return related objects read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItem classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItem
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingAuctionItemId() As Long
    Property FundRaisingEventDetailId() As Long
    Property MapCategoryCode() As CALNENIX.API.Core.ICode
    Property MapCategorySubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property Tax1CategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property Tax2CategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property MapCategoryCodeList() As CALNENIX.API.Core.ICodeList
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CatalogName() As String
    Property CatalogNumber() As String
    Property AuctionTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' This contract states no relation between the starting, minimum, minimum raise, guaranteed
    ''' and sold amounts; each is an independent Decimal.
    ''' </summary>
    Property StartingBidAmount() As Decimal
    Property MinBidAmount() As Decimal
    Property MinRaiseAmount() As Decimal
    Property GuaranteedBidAmount() As Decimal
    Property SoldPriceAmount() As Decimal
    Property TaxableFlag() As Boolean
    Property SetupConfiguration() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ImageUrl() As String
    Property FundRaisingEventProductMapId() As Long
    ReadOnly Property ProductMapInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    Property AuctionItemName() As String
    Property AuctionItemNameExtended() As String
    Property AuctionItemDescription() As String
    Property FairMarketValue() As Decimal
    Property SpecialTaxableFlag() As Boolean
    Property PrimarySearchGroup() As String
    Property FundRaisingEventMasterId() As Long
    Property LongDescription() As String
    Property AuctionItemTypeCode() As CALNENIX.API.Core.ICode
    Property WordedValue() As String
    Property FundRaisingEventRegistrantId() As Long
    ''' <summary>
    ''' The components collection has no setter; components are added through the returned
    ''' collection's typed Add or AddNew.
    ''' </summary>
    ReadOnly Property FundRaisingAuctionItemComponents() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents
    Property ProductId() As Long
    Property WebEnabledFlag() As Boolean
    ''' <summary>
    ''' AuctionTypeCode is reachable three ways: as an ICode, as the String AuctionTypeCodeValue,
    ''' and through its own code list; AuctionTypeIcon is read-only.
    ''' </summary>
    ReadOnly Property AuctionTypeCodeList() As CALNENIX.API.Core.ICodeList
    Property AuctionTypeCodeValue() As String
    ReadOnly Property AuctionTypeIcon() As String
  End Interface
End Namespace
