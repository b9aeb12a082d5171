' Declares a sales representative tied to a customer by MasterCustomerId and SubCustomerId within
' an organization and unit, with class, role and status codes, a status date, a UserId and
' read-only audit fields. Its subsystems, goals and territories come back as typed collections,
' and CustomerInfo gives the customer as ICustomer.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesRep classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesRep
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ContainerType is declared with Overloads, so it sits beside, not in place of, base members
    ''' of that name with other signatures.
    ''' </summary>
    Overloads ReadOnly Property ContainerType() As Type
    Property SalesForceAutomationSalesRepId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property SalesRepClassCode() As CALNENIX.API.Core.ICode
    Property SalesRepRoleCode() As CALNENIX.API.Core.ICode
    Property SalesRepStatusCode() As CALNENIX.API.Core.ICode
    Property SalesRepStatusDate() As DateTime
    Property UserId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property SalesRepSubsystems() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems
    ReadOnly Property SalesRepGoals() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SalesTerritories() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps
    Property SalesRepStatusCodeString As String
  End Interface
End Namespace
