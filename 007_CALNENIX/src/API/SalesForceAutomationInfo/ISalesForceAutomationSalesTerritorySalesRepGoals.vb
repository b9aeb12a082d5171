' Typed collection of rep goals built on IBusinessObjectCollection. It offers typed indexing, Add,
' AddNew, CreateNew and Remove, but no Fill.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritorySalesRepGoals classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritorySalesRepGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item makes goals(i) return the typed rep goal.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal) As Integer
    ''' <summary>
    ''' AddNew and CreateNew each return a typed rep goal. Whether the goal enters the collection
    ''' depends on the implementing class.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal)
  End Interface
End Namespace
