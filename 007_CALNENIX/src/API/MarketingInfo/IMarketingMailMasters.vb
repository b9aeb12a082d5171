' Narrow typed collection contract for mail masters: a typed Add, a Fill keyed by organization,
' unit and key code, and a Shadows indexer returning IMarketingMailMaster.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailMasters classes implement.
  ''' </summary>
  Public Interface IMarketingMailMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add's parameter omits ByVal, which Visual Basic treats as by value anyway.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.MarketingInfo.IMarketingMailMaster) As Integer
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal KeyCode As String)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailMaster
  End Interface
End Namespace
