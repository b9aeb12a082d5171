' Typed collection contract for market details, with a Shadows indexer, typed Add, AddNew,
' CreateNew and Remove, and a Fill overload.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketDetails classes implement.
  ''' </summary>
  Public Interface IMarketingMarketDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMarketDetail
    ''' <summary>
    ''' Fill and the indexer omit ByVal, which Visual Basic reads as by value. Fill takes a Long,
    ''' like IMarketingMarketDetail.MarketingMarketDetailId.
    ''' </summary>
    Overloads Sub Fill(MarketingMarketDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMarketDetail
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMarketDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketDetail)
  End Interface
End Namespace
