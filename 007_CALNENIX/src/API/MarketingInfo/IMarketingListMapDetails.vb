' Typed collection of IMarketingListMapDetail items, reached from IMarketingListMapMaster.Details.
' Fill takes list source code, list category and target column as strings, although the item
' exposes ListSourceCode and TargetColumn as ICode.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMapDetails classes implement.
  ''' </summary>
  Public Interface IMarketingListMapDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListMapDetail
    Overloads Sub Fill(ByVal ListSourceCode As String, ByVal ListCategory As String, ByVal TargetColumn As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMapDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListMapDetail
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListMapDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMapDetail)
  End Interface
End Namespace
