' Exposes a committee member listing row. It carries committee and member ids and names, contact
' and address text, position, dates, status codes and descriptions, representation, priority, and
' linked ICustomer objects.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeMemberListView classes implement.
  ''' </summary>
  Public Interface ICommitteeMemberListView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CommitteeCustomerId() As String
    ReadOnly Property CommitteeSubId() As Integer
    ReadOnly Property MemberMasterCustomerId() As String
    ReadOnly Property MemberSubCustomerId() As Integer
    ReadOnly Property MemberName() As String
    ReadOnly Property CommitteeName() As String
    ''' <summary>
    ''' Comments is the only writable property; every other member is ReadOnly.
    ''' </summary>
    Property Comments() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ''' <summary>
    ''' Codes come as ICode values, while PositionDesc and ParticipationStatusDesc carry separate
    ''' text; no voting status description is exposed.
    ''' </summary>
    ReadOnly Property PositionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BeginDate() As Date
    ReadOnly Property EndDate() As Date
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property PositionDesc() As String
    ReadOnly Property ParticipationStatusDesc() As String
    ''' <summary>
    ''' Each customer reference pairs a String master id with an Integer sub id, and
    ''' MemberCustomerInfo, RepresentingCustomerInfo and CommitteeInfo return the matching ICustomer
    ''' objects.
    ''' </summary>
    ReadOnly Property MemberCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PositionSubCode() As CALNENIX.API.Core.ICode
    ReadOnly Property VotingStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RepresentingMasterCustomer() As String
    ReadOnly Property RepresentingSubCustomer() As Integer
    ReadOnly Property RepresentingCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeMemberId() As Long
    ReadOnly Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CommitteeLastFirstName() As String
    ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property EndDateString() As String
    ReadOnly Property VipCommitteePriority() As Integer
    ReadOnly Property RepresentName() As String
  End Interface
End Namespace
