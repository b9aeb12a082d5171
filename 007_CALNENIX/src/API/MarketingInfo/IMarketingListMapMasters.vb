Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMapMasters classes implement.
  ''' </summary>
  Public Interface IMarketingListMapMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMapMaster) As Integer
  End Interface
End Namespace
