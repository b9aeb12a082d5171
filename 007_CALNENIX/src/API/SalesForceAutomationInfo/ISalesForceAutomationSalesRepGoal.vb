' Declares a goal amount for one sales rep and subsystem over a period from BeginDate to EndDate,
' with a period code and comments. SalesForceAutomationSalesRepId holds the rep's id, and SalesRep
' gives the rep object.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepGoal classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SalesForceAutomationSalesRepGoalId() As Long
    Property SalesForceAutomationSalesRepId() As Long
    Property Subsystem() As String
    Property GoalPeriodCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    ''' <summary>
    ''' GoalAmount is a Decimal, so values keep exact decimal places.
    ''' </summary>
    Property GoalAmount() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property SalesRep() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
  End Interface
End Namespace
