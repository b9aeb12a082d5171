' Typed collection of a sales rep's goals, returned by
' ISalesForceAutomationSalesRep.SalesRepGoals, with typed indexing, add, create and remove and no
' Fill.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepGoals classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, and Default lets goals(i) return
    ''' ISalesForceAutomationSalesRepGoal without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal) As Integer
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal)
  End Interface
End Namespace
