' Minimal typed collection contract for mail details: it declares only Add, CreateNew and Remove,
' with no typed Item, AddNew or Fill like its siblings.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailDetails classes implement.
  ''' </summary>
  Public Interface IMarketingMailDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailDetail) As Integer
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailDetail)
  End Interface
End Namespace
