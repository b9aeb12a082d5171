' Typed collection of territory goals built on IBusinessObjectCollection. The goal type is used
' for indexing, adding and removing.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryGoals classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Shadows Item hides any same-named inherited member, and Default lets callers write
    ''' goals(0) to get a typed goal directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal) As Integer
    ''' <summary>
    ''' AddNew and CreateNew both return a typed goal. Whether the goal is placed in the collection
    ''' depends on the implementing class.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)
  End Interface
End Namespace
