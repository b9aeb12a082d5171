' Typed collection of IMarketingListDetail items, reached from IMarketingListMaster.Details. It
' offers indexed access and typed Add, AddNew, CreateNew and Remove, but no Fill overload.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListDetails classes implement.
  ''' </summary>
  Public Interface IMarketingListDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListDetail
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListDetail)
  End Interface
End Namespace
