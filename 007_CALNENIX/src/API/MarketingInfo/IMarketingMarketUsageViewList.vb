' Typed collection contract for market usage rows, returned by
' IMarketingMarketMaster.MarketUsageList, with a Shadows indexer and typed Add, AddNew, CreateNew
' and Remove.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketUsageViewList classes implement.
  ''' </summary>
  Public Interface IMarketingMarketUsageViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so coll(i) yields an IMarketingMarketUsageView through
    ''' this interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)
  End Interface
End Namespace
