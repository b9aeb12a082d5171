' Declares the typed collection contract for IMarketingProspectActivity items on top of
' IBusinessObjectCollection, with a typed indexer and typed Add, AddNew, CreateNew and Remove.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingProspectActivities classes implement.
  ''' </summary>
  Public Interface IMarketingProspectActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any Item inherited from the base collection, so indexing through this
    ''' interface yields IMarketingProspectActivity.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingProspectActivity
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingProspectActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingProspectActivity
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingProspectActivity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingProspectActivity)
  End Interface
End Namespace
