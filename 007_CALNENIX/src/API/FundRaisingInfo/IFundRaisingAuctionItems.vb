' Typed collection of auction items, the type returned by
' IFundRaisingAuctionItemView.AuctionItemList, with a Fill overload and typed members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItems classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem
    ''' <summary>
    ''' Fill takes one auction item id, the same Long type as the item's FundRaisingAuctionItemId
    ''' property.
    ''' </summary>
    Overloads Sub Fill(FundRaisingAuctionItemId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem)
  End Interface
End Namespace
