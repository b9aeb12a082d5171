Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemDefaults classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
