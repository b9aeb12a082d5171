' Typed collection of territory hierarchy rows built on IBusinessObjectCollection, with typed
' indexing, adding and removing.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryHierarchies classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryHierarchies
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item lets hierarchies(i) return the typed hierarchy row and not a
    ''' base-typed object.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy
    ''' <summary>
    ''' This Fill overload takes a single Long hierarchy id, not the organization and territory
    ''' strings.
    ''' </summary>
    Overloads Sub Fill(ByVal SalesTerritoryHierarchyId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy) As Integer
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy)
  End Interface
End Namespace
