Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepSubsystem classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepSubsystem
    Inherits CALNENIX.API.Core.IBusinessObject
    Property EndDate() As Date
    Property SubsystemString() As String
  End Interface
End Namespace
