Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesReps classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesReps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
