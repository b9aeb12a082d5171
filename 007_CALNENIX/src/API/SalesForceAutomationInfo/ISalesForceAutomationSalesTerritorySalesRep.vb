' Assigns one sales rep to a territory for a BeginDate to EndDate span. The assignment holds a
' role code, an active flag and commission settings. It is keyed by SalesTerritorySalesRepId.
' Read-only members reach the rep, the rep's customer record, the rep subsystem and the rep-level
' goals.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritorySalesRep classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritorySalesRep
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 here is the same type as Long, which the goal interfaces use for these ids.
    ''' </summary>
    Property SalesTerritorySalesRepId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    Property SalesRepId() As Int64
    ''' <summary>
    ''' Subsystem is a plain String here, while the territory exposes it as an ICode and a String.
    ''' </summary>
    Property Subsystem() As String
    Property SalesRepRoleCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    ''' <summary>
    ''' EarnsCommissionFlag, CommissionPercent, CommissionSplitPercent and CommissionSplitCalcCode
    ''' are all independently settable.
    ''' </summary>
    Property EarnsCommissionFlag() As Boolean
    Property CommissionPercent() As Decimal
    Property CommissionSplitPercent() As Decimal
    Property CommissionSplitCalcCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' The Int64 subsystem id is settable, and SalesRepSubsystem gives the read-only object form.
    ''' </summary>
    Property SalesForceAutomationSalesRepSubsystemId() As Int64
    ReadOnly Property SalesRepSubsystem() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId are settable keys. SalesRepCustomerInfo returns the
    ''' ICustomer read-only.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property SalesRepInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
    ReadOnly Property SalesRepCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Goals() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoals
  End Interface
End Namespace
