' Declares the contract for a staff role held by a customer, with an organization and unit scope,
' a begin and end date, an administrator flag and default call and submission type codes.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAbstractStaffRole classes implement.
  ''' </summary>
  Public Interface ICustomerAbstractStaffRole
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerAbstractRoleId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The role is exposed both as a code object and as a plain string, and both can be set.
    ''' </summary>
    Property StaffRoleCode() As CALNENIX.API.Core.ICode
    Property StaffRoleCodeString() As String
    Property AdministratorFlag() As Boolean
    Property BeginDate() As Date
    Property EndDate() As Date
    ''' <summary>
    ''' ActiveFlag has no setter, so callers can read it but cannot assign it.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property DefaultCallCode() As String
    Property DefaultSubmissionTypeCode() As CALNENIX.API.Core.ICode
    Property DefaultSubmissionTypeCodeString() As String
    Property DefaultAbstractSubmissionTypeCode() As String
  End Interface
End Namespace
