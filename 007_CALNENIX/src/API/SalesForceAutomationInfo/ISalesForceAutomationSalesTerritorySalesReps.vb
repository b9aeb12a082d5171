Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritorySalesReps classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritorySalesReps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
