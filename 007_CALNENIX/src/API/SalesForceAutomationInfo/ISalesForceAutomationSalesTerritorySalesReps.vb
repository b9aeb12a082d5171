Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritorySalesReps classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritorySalesReps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep
  End Interface
End Namespace
