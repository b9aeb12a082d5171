' Typed collection of auction item view rows, with typed indexing, adding, creating and removing
' over the core collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters written without ByVal still pass by value, since ByVal is the Visual Basic
    ''' default.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)
  End Interface
End Namespace
