' Typed collection contract for market masters, returned by IMarketingMailMaster.MarketCodeInfo.
' It adds a Shadows indexer and typed Add, AddNew, CreateNew and Remove, but no Fill.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketMasters classes implement.
  ''' </summary>
  Public Interface IMarketingMarketMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ''' <summary>
    ''' Overloads lets this typed Add sit beside the base collection's Add rather than hiding it.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
  End Interface
End Namespace
