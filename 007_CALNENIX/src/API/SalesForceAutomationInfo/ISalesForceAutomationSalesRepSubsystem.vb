' Declares a dated subsystem entry for a sales rep, holding the rep's id as Int64 and the rep
' itself through SalesRep; it has no audit fields.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepSubsystem classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepSubsystem
    Inherits CALNENIX.API.Core.IBusinessObject
    Property EndDate() As Date
    Property SubsystemString() As String
    Property BeginDate() As Date
    Property SalesForceAutomationSalesRepId() As Int64
    ReadOnly Property SalesRep() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
  End Interface
End Namespace
