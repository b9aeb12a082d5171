' Describes one customer's standing on one certification requirement: key fields, satisfied date
' and status. It also gives read-only links to the per-customer detail collection and to the
' ICertificationRequirement definition it answers.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerRequirement classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerRequirement
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property RequirementId() As CALNENIX.API.Core.ICode
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RegistrationDate() As Date
    Property RequirementSatisfiedDate() As Date
    Property RequirementStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
    ''' <summary>
    ''' SortOrder is Integer and NthWithinOption is Long here, the reverse of
    ''' ICertificationRequirement. Copying NthWithinOption into that interface narrows, and a value
    ''' over 2147483647 raises OverflowException under VB's default integer checks.
    ''' </summary>
    Property SortOrder() As Integer
    Property NthWithinOption() As Long
    ReadOnly Property RequirementDescription() As String
    ReadOnly Property CertificationRequirementInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirement
    Property ApplicationDate() As Date
  End Interface
End Namespace
