' Typed collection contract for broadcasts. Its Shadows Item, Add, AddNew, CreateNew and Remove
' all work on IMarketingMailBroadcast, and IMarketingMailMaster.Broadcasts returns this type.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailBroadcasts classes implement.
  ''' </summary>
  Public Interface IMarketingMailBroadcasts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast
    ''' <summary>
    ''' Overloads adds this typed Remove beside the base collection's members of the same name
    ''' instead of hiding them.
    ''' </summary>
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast)
  End Interface
End Namespace
