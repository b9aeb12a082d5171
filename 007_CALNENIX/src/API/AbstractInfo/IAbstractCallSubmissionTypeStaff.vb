' Declares one staff assignment for a call and submission type. It holds an id, scope, customer
' keys, a staff role, active and administrator flags, email, comments, read-only audit fields and
' a read-only CustomerInfo.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeStaff classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeStaff
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeStaffId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property StaffRoleCode() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' ActiveFlag and AdministratorFlag are independent Booleans, and the interface sets no rule
    ''' between them.
    ''' </summary>
    Property AdministratorFlag() As Boolean
    Property EmailAddress() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
