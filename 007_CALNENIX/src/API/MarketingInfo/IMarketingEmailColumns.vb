' Typed collection of IMarketingEmailColumn items with indexed access and typed Add, AddNew and
' CreateNew. It declares no typed Remove or Fill.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingEmailColumns classes implement.
  ''' </summary>
  Public Interface IMarketingEmailColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingEmailColumn
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingEmailColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingEmailColumn
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingEmailColumn
  End Interface
End Namespace
