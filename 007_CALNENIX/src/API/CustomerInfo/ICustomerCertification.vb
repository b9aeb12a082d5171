' Contract for one certification held by a customer in an organization: certification and
' board-type codes as ICode and string, certification and recorded dates, comments, and read-only
' audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCertification classes implement.
  ''' </summary>
  Public Interface ICustomerCertification
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    Property CertificationDate() As Date
    Property OrganizationId() As String
    Property BoardTypeCode() As CALNENIX.API.Core.ICode
    Property BoardTypeCodeString() As String
    ''' <summary>
    ''' RecordedDate is separate from CertificationDate; both are settable Date values that cannot
    ''' be Nothing.
    ''' </summary>
    Property RecordedDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
