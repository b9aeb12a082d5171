' Declares the typed collection contract for marketing list masters. It layers an element-typed
' indexer, Add, AddNew, CreateNew and Remove, plus a Fill keyed by organization, unit and list
' code, over the shared business object collection base.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMasters classes implement.
  ''' </summary>
  Public Interface IMarketingListMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item by name, so through this interface coll(i) yields
    ''' an IMarketingListMaster rather than the base element type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListMaster
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ListCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMaster)
  End Interface
End Namespace
