' Exposes one household that a customer belongs to. It carries the customer keys, the membership
' date range and household role, the household's id, name and class, and the full customer object.
' MKT800EmailMessageCode is the only member here that callers may set.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdView classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property BeginDate() As DateTime
    ReadOnly Property EndDate() As DateTime
    ReadOnly Property HouseholdRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property HouseholdRoleCodeString() As String
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property HouseholdName() As String
    ReadOnly Property HouseholdClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property HouseholdClassCodeString() As String
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property MKT800EmailMessageCode() As String
    ReadOnly Property HouseholdOnlyFlag() As Boolean
  End Interface
End Namespace
