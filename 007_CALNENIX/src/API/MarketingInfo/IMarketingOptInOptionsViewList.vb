' Typed collection contract for opt-in option views, with a Shadows indexer and typed Add, AddNew,
' CreateNew and Remove.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingOptInOptionsViewList classes implement.
  ''' </summary>
  Public Interface IMarketingOptInOptionsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The index is Int32, which is the same type as Integer in Visual Basic, so this matches the
    ''' sibling indexers.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView)
  End Interface
End Namespace
