' Describes a customer's committee entry under a certification. It holds key fields (organization,
' unit, certification code, master and sub customer, registration date), the member it points to,
' a position, a participation status and comments. Audit fields and linked customer objects are
' exposed read-only.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCommittee classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCommittee
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The certification, position and participation codes each appear twice, as an ICode and as a
    ''' String, and both are writable; nothing in this interface ties the two forms together.
    ''' </summary>
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RegistrationDate() As DateTime
    Property MemberMasterCustomer() As String
    Property MemberSubCustomer() As Integer
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property PositionCodeString() As String
    Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    Property ParticipationStatusCodeString() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CommitteeType() As String
    ReadOnly Property CustomerCommittee() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeLabelName() As String
    ReadOnly Property CommitteeMemberLabelName() As String
    ReadOnly Property CustomerCommitteeMembers() As CALNENIX.API.CustomerInfo.ICustomer
    Property ApplicationDate() As DateTime
  End Interface
End Namespace
