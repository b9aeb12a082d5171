' Typed collection of subsystem entries, returned by
' ISalesForceAutomationSalesRep.SalesRepSubsystems, with typed indexing, add, create and remove.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRepSubsystems classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRepSubsystems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem
    ''' <summary>
    ''' Add takes a typed subsystem and returns an Integer; Overloads keeps any base Add with
    ''' another signature visible.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem) As Integer
    Overloads Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem
    Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem)
  End Interface
End Namespace
