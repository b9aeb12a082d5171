' Describes a rule that ties a sales territory to customers. The rule can use address fields
' (continent down to a postal code range), a customer class code, or customer demographic codes.
' It is keyed by SalesTerritoryMappingId. Three Boolean flags mark which criteria apply. Read-only
' members lead back to the territory, to customer sales assignments and to order objects.
Namespace API.SalesForceAutomationInfo
  ''' <summary>
  ''' The members that the SalesForceAutomationSalesTerritoryMapping classes implement.
  ''' </summary>
  Public Interface ISalesForceAutomationSalesTerritoryMapping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SalesTerritoryMappingId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SalesTerritory() As String
    ''' <summary>
    ''' MappingStatusCode is paired with a DateTime status date. Unlike the other codes here, it has
    ''' no String twin.
    ''' </summary>
    Property MappingStatusCode() As CALNENIX.API.Core.ICode
    Property MappingStatusDate() As DateTime
    ''' <summary>
    ''' The three Map flags are independent Booleans, so a single mapping can turn on any
    ''' combination of address, class and demographic criteria.
    ''' </summary>
    Property MapToAddressFlag() As Boolean
    Property MapToCustomerClassFlag() As Boolean
    Property MapToCustomerDemographicFlag() As Boolean
    ''' <summary>
    ''' AddressLevelMappingCode sits beside the address fields. Its String twin is declared at the
    ''' end of the interface.
    ''' </summary>
    Property AddressLevelMappingCode() As CALNENIX.API.Core.ICode
    Property ContinentCode() As String
    Property CountryCode() As String
    ''' <summary>
    ''' The census region and division are ICodes, while continent, country and state are plain
    ''' Strings.
    ''' </summary>
    Property CensusRegionCode() As CALNENIX.API.Core.ICode
    Property CensusDivisionCode() As CALNENIX.API.Core.ICode
    Property StateCode() As String
    Property MainCity() As String
    Property City() As String
    Property County() As String
    Property CongressionalDistrict() As String
    Property SchoolDistrict() As String
    Property CommissionDistrict() As String
    Property WardDistrict() As String
    Property AssemblyDistrict() As String
    ''' <summary>
    ''' The postal range bounds are Strings, so leading zeros and letters are kept exactly as
    ''' entered.
    ''' </summary>
    Property BeginPostalCode() As String
    Property EndPostalCode() As String
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerDemographicCode() As CALNENIX.API.Core.ICode
    Property CustomerDemographicSubcode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property SalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory
    ''' <summary>
    ''' CustomerSalesAssignments is read-only and returns an ICustomerSalesAssignments collection.
    ''' </summary>
    ReadOnly Property CustomerSalesAssignments() As CALNENIX.API.CustomerInfo.ICustomerSalesAssignments
    ReadOnly Property OrderMasterBillSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property OrderMasterShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property OrderDetailShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderDetail
    ''' <summary>
    ''' The String twins for the mapping's ICode members are grouped here.
    ''' AddressLevelMappingCodeString omits the empty parentheses, which VB allows for a property
    ''' without parameters.
    ''' </summary>
    Property AddressLevelMappingCodeString As String
    Property CustomerClassCodeString() As String
    Property CustomerDemographicCodeString() As String
    Property CustomerDemographicSubcodeString() As String
    Property CensusRegionCodeString() As String
    Property CensusDivisionCodeString() As String
  End Interface
End Namespace
