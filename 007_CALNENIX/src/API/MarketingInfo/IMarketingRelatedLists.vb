' Declares the typed collection contract for IMarketingRelatedList items, adding typed Add,
' AddNew, CreateNew, Remove and an indexer to IBusinessObjectCollection.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingRelatedLists classes implement.
  ''' </summary>
  Public Interface IMarketingRelatedLists
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingRelatedList) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingRelatedList
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingRelatedList
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingRelatedList)
    ''' <summary>
    ''' Shadows hides any inherited Item, so index access through this interface returns
    ''' IMarketingRelatedList.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.MarketingInfo.IMarketingRelatedList
  End Interface
End Namespace
