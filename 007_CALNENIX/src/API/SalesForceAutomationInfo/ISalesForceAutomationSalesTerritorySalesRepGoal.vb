' Describes a goal amount for one rep within one territory over a date span with a GoalPeriodCode.
' It is keyed by SalesTerritorySalesRepGoalId. SFASalesTerritorySalesRepInfo leads back to the
' owning assignment.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritorySalesRepGoal classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritorySalesRepGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SalesTerritorySalesRepGoalId() As Long
    ''' <summary>
    ''' The goal carries both the assignment id and the separate organization, territory and
    ''' SalesRepId keys, all settable.
    ''' </summary>
    Property SalesTerritorySalesRepId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    Property SalesRepId() As Long
    Property GoalPeriodCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    Property GoalAmount() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The owning assignment is read-only, so a goal is linked to its assignment only through the
    ''' id properties.
    ''' </summary>
    ReadOnly Property SFASalesTerritorySalesRepInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep
  End Interface
End Namespace
