Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingDefaultAuctionItemDefaultViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingDefaultAuctionItemDefaultViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
