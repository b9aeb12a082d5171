' Typed collection contract for map functions. It adds a typed indexer, Add, AddNew, CreateNew and
' Remove, and a Fill overload, over the base business object collection.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMapFunctions classes implement.
  ''' </summary>
  Public Interface IMarketingMapFunctions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMapFunction
    ''' <summary>
    ''' Fill takes a String, matching the String type of
    ''' IMarketingMapFunction.MarketingMapFunctionId.
    ''' </summary>
    Overloads Sub Fill(ByVal MarketingMapFunctionId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunction) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunction
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunction)
  End Interface
End Namespace
