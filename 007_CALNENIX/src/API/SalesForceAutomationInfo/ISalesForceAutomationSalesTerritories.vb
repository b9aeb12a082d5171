' Typed collection of ISalesForceAutomationSalesTerritory items. Fill takes OrganizationId,
' OrganizationUnitId and a SalesTerritory string.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritories classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows make territories(i) return the typed territory.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    ''' <summary>
    ''' ISalesForceAutomationSalesRep.SalesTerritories returns a different type,
    ''' ISalesForceAutomationSalesTerritorySalesReps, not this collection.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SalesTerritory As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory) As Integer
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
  End Interface
End Namespace
