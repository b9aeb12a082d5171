' Describes one goal amount for a territory. The goal has a GoalPeriodCode and a BeginDate to
' EndDate span, and it is keyed by SalesTerritoryGoalId plus the organization and territory
' strings. SalesTerritoryInfo leads back to the owning territory.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryGoal classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SalesTerritoryGoalId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    Property GoalPeriodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' In VB, DateTime and Date are the same System.DateTime type, so these values match the Date
    ''' members of the other interfaces.
    ''' </summary>
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    Property GoalAmount() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The three order totals are read-only Decimals, unlike the settable GoalAmount, so callers
    ''' can read them but cannot assign them.
    ''' </summary>
    ReadOnly Property TotalSalesTerritoryBaseOrderAmount() As Decimal
    ReadOnly Property TotalSalesTerritoryBaseProformaOrderAmount() As Decimal
    ReadOnly Property TotalSalesTerritoryBaseCancelledOrderAmount() As Decimal
    ReadOnly Property SalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
  End Interface
End Namespace
