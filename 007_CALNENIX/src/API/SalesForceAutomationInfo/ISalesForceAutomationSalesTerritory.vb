' Defines the contract for a sales territory business object, which inherits IBusinessObject. It
' combines identifying strings (OrganizationId, OrganizationUnitId, SalesTerritory) with coded
' attributes, and each coded attribute is offered as both an ICode and a String. Read-only members
' lead to the territory's hierarchies, mappings, sales reps, goals, child territories and order
' objects. ParentSalesTerritoryInfo returns this same interface type, so a caller can walk up from
' a territory to its parent and down through ChildSalesTerritories.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritory classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    Property SalesTerritoryDescription() As String
    ''' <summary>
    ''' The type, product sales type, rep source, group, commission rule, status, category and
    ''' subsystem each appear twice: as an ICode property and as a String property. Both members of
    ''' each pair are settable, so a value can arrive through either one.
    ''' </summary>
    Property SalesTerritoryTypeCode() As CALNENIX.API.Core.ICode
    Property SalesTerritoryTypeCodeString() As String
    Property ProductSalesTypeCode() As CALNENIX.API.Core.ICode
    Property ProductSalesTypeCodeString() As String
    Property SalesRepSourceCode() As CALNENIX.API.Core.ICode
    Property SalesRepSourceCodeString() As String
    Property SalesTerritoryGroupCode() As CALNENIX.API.Core.ICode
    Property SalesTerritoryGroupCodeString() As String
    ''' <summary>
    ''' The Integer level sits beside SalesTerritoryGroupCode. Hierarchy rows carry a matching
    ''' RelatedSalesTerritoryGroupLevelNumber for the related territory.
    ''' </summary>
    Property SalesTerritoryGroupLevelNumber() As Integer
    Property CommissionPercentRuleCode() As CALNENIX.API.Core.ICode
    Property CommissionPercentRuleCodeString() As String
    Property Comments() As String
    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId are read-only here, so a caller can
    ''' read them but can never assign them through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Hierarchies() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchies
    ReadOnly Property Mappings() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMappings
    ReadOnly Property SalesReps() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps
    ''' <summary>
    ''' The parent object is read-only. The only settable parent member is the String
    ''' CurrentParentSalesTerritory.
    ''' </summary>
    ReadOnly Property ParentSalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    Property SalesTerritoryStatusCode() As CALNENIX.API.Core.ICode
    Property SalesTerritoryStatusCodeString() As String
    Property SalesTerritoryStatusDate() As Date
    Property SalesTerritoryCategoryCode() As CALNENIX.API.Core.ICode
    Property SalesTerritoryCategoryCodeString() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ReadOnly Property Goals() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals
    ReadOnly Property ChildSalesTerritories() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories
    Property CurrentParentSalesTerritory() As String
    ''' <summary>
    ''' These three order members each return a single IOrderMaster or IOrderDetail, not a
    ''' collection.
    ''' </summary>
    ReadOnly Property OrderMasterBillSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property OrderMasterShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property OrderDetailShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderDetail
  End Interface
End Namespace
