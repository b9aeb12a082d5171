' Describes one dated activity on a customer's certification. It is keyed by organization, unit,
' certification code, customer ids and dates, and it holds an activity code, a comment, a
' read-only activity description and read-only audit fields.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerActivity classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RegistrationDate() As Date
    Property CertificationActivityCode() As CALNENIX.API.Core.ICode
    Property CertificationActivityDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CertificationActivityDescription() As String
    ''' <summary>
    ''' ApplicationDate is declared separately from RegistrationDate, and both are settable Date
    ''' values.
    ''' </summary>
    Property ApplicationDate() As Date
  End Interface
End Namespace
