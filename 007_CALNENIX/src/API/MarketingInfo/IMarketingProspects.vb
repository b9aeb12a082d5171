' Declares a typed collection of IMarketingProspect items that is loaded by a prospect identifier
' passed to Fill as a String.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingProspects classes implement.
  ''' </summary>
  Public Interface IMarketingProspects
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any Item inherited from IBusinessObjectCollection, so the index lookup here
    ''' returns IMarketingProspect.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingProspect
    Overloads Sub Fill(ProspectId As String)
    Overloads Function Add(Item As CALNENIX.API.MarketingInfo.IMarketingProspect) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingProspect
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingProspect
    Overloads Sub Remove(Item As CALNENIX.API.MarketingInfo.IMarketingProspect)
  End Interface
End Namespace
