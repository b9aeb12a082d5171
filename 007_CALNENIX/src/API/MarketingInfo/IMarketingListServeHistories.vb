' Typed collection contract for serve history records. It narrows the indexer, Add, AddNew,
' CreateNew and Remove to IMarketingListServeHistory, and unlike several sibling collections it
' declares no Fill overload.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListServeHistories classes implement.
  ''' </summary>
  Public Interface IMarketingListServeHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' These parameters carry no ByVal keyword, which in Visual Basic still means they are passed
    ''' by value, just as in the siblings that spell it out.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListServeHistory
    Overloads Function Add(Item As CALNENIX.API.MarketingInfo.IMarketingListServeHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListServeHistory
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListServeHistory
    Overloads Sub Remove(Item As CALNENIX.API.MarketingInfo.IMarketingListServeHistory)
  End Interface
End Namespace
