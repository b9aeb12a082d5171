' Declares a read-only view that pairs a household member, given by a Long member id and a String
' household id, with one constituent role of a customer. The role carries an ICode, a display
' order, primary and active flags, begin and end DateTime values, and comments. Every member is
' ReadOnly.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRolesHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerRolesHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property ConstituentRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DisplayOrder() As Integer
    ReadOnly Property PrimaryFlag() As Boolean
    ReadOnly Property BeginDate() As DateTime
    ReadOnly Property EndDate() As DateTime
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property Comments() As String
    ReadOnly Property CustomerConstituentRoleId() As Long
  End Interface
End Namespace
