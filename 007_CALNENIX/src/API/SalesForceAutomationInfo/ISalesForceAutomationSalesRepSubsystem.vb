Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepSubsystem classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepSubsystem
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
