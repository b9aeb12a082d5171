' Typed collection contract for map function details, with a Shadows indexer, typed Add, AddNew,
' CreateNew and Remove, and a Fill overload.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMapFunctionDetails classes implement.
  ''' </summary>
  Public Interface IMarketingMapFunctionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail
    ''' <summary>
    ''' Fill takes a Long, the same type as
    ''' IMarketingMapFunctionDetail.MarketingMapFunctionDetailId, rather than the String id of the
    ''' parent map function.
    ''' </summary>
    Overloads Sub Fill(ByVal MarketingMapFunctionDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)
  End Interface
End Namespace
