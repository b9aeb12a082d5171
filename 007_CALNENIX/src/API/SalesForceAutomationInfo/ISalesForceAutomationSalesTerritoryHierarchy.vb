' Describes a link from one SalesTerritory to a RelatedSalesTerritory, valid between BeginDate and
' EndDate. It is keyed by SalesTerritoryHierarchyId. Each side of the link can be reached as a
' full territory object through the two read-only Info members.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryHierarchy classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryHierarchy
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SalesTerritoryHierarchyId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    ''' <summary>
    ''' The related territory is settable only as a String key. Its object form,
    ''' RelatedSalesTerritoryInfo, is read-only.
    ''' </summary>
    Property RelatedSalesTerritory() As String
    Property RelatedSalesTerritoryGroupCode() As CALNENIX.API.Core.ICode
    Property RelatedSalesTerritoryGroupCodeString() As String
    ''' <summary>
    ''' The related group code has ICode and String twins, and this level number accompanies them in
    ''' the same way the territory's own group level does.
    ''' </summary>
    Property RelatedSalesTerritoryGroupLevelNumber() As Integer
    Property BeginDate() As Date
    Property EndDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' RelatedSalesTerritoryInfo and SalesTerritoryInfo both return territories, one for each end
    ''' of the link.
    ''' </summary>
    ReadOnly Property RelatedSalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    ReadOnly Property SalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
  End Interface
End Namespace
