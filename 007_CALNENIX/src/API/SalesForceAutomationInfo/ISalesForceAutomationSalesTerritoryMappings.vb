' Typed collection of territory mappings built on IBusinessObjectCollection, with typed indexing,
' Fill, Add, AddNew, CreateNew and Remove.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryMappings classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryMappings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows makes mappings(i) return the typed mapping and hides any same-named
    ''' inherited member.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
    ''' <summary>
    ''' Fill takes a single Long mapping id.
    ''' </summary>
    Overloads Sub Fill(ByVal SalesTerritoryMappingId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping) As Integer
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
    ''' <summary>
    ''' CreateNew and AddNew both return a typed mapping. Whether the mapping joins the collection
    ''' depends on the implementing class.
    ''' </summary>
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping)
  End Interface
End Namespace
