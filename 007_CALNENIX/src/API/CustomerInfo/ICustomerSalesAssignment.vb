' Declares an editable business object that assigns a sales assignment type to one customer within
' an organization and unit, with a subsystem, an active flag, begin and end dates, and comments.
' Three MapTo flags and several Long ids tie it to SalesForceAutomation territory and sales rep
' records. SalesTerritoryMappingInfo returns the mapping object read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSalesAssignment classes implement.
  ''' </summary>
  Public Interface ICustomerSalesAssignment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerSalesAssignmentId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SalesAssignmentTypeCode() As CALNENIX.API.Core.ICode
    Property Subsystem() As String
    Property SalesForceAutomationSalesRepSubsystemID() As Long
    Property ActiveFlag() As Boolean
    Property BeginDate() As Date
    Property EndDate() As Date
    Property Comments() As String
    Property SalesForceAutomationSalesTerritoryMappingId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SalesTerritory() As String
    Property SalesForceAutomationSalesTerritorySalesRepID() As Long
    Property MapToAddressFlag() As Boolean
    Property MapToCustomerClassFlag() As Boolean
    Property MapToCustomerDemographicFlag() As Boolean
    ReadOnly Property SalesTerritoryMappingInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping
    ''' <summary>
    ''' IsAddedFromValidationIssue and IsAutoCreateSalesAssignUpdate are settable flags; this
    ''' contract declares no behaviour for them.
    ''' </summary>
    Property IsAddedFromValidationIssue() As Boolean
    Property IsAutoCreateSalesAssignUpdate() As Boolean
  End Interface
End Namespace
