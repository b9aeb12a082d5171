' Declares the contract for one member of a customer household. It covers the household and
' customer keys that place the member, the role code, and the begin and end dates. It also carries
' read-only audit and concurrency values and display data such as name, age and role order.
' InactivateMember is the only action callers can invoke through it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdMember classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerHouseholdMemberId() As Long
    Property CustomerHouseholdId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The role is exposed both as an ICode object and as a String, so callers may work with either
    ''' form.
    ''' </summary>
    Property HouseholdRoleCode() As CALNENIX.API.Core.ICode
    Property HouseholdRoleCodeString() As String
    Property BeginDate() As Date
    Property EndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MemberName() As String
    Property RelationshipToHOHCode() As String
    Property ReciprocalCode() As String
    ReadOnly Property Age() As String
    ReadOnly Property CustomerInactiveStatusCodeDesc() As String
    ReadOnly Property MemberRoleDisplayOrder() As Integer
    ReadOnly Property AgeYear() As Integer
    Sub InactivateMember()
  End Interface
End Namespace
