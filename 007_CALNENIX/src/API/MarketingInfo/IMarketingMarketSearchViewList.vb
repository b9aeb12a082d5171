Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketSearchViewList classes implement.
  ''' </summary>
  Public Interface IMarketingMarketSearchViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
