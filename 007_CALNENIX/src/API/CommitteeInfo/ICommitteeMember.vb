Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeMember classes implement.
  ''' </summary>
  Public Interface ICommitteeMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommitteeMemberId() As Long
    Property CommitteeMasterCustomer() As String
    Property CommitteeSubCustomer() As Integer
    Property MemberMasterCustomer() As String
    Property MemberSubCustomer() As Integer
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    Property RepresentingMasterCustomer() As String
    Property RepresentingSubCustomer() As Integer
    Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    Property VotingStatusCode() As CALNENIX.API.Core.ICode
    Property PositionSubcode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MemberCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property RepresentedCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property StructureMasters() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters
    Property MemberAddressTypeCode() As CALNENIX.API.Core.ICode
    Property MemberAddressId() As Long
    ReadOnly Property MemberAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ReadOnly Property CommitteeMemberLabelName() As String
    Property SelectMember() As Boolean
    ReadOnly Property CommitteeMemberLastFirstName() As String
    ReadOnly Property PositionCodeDescriptionDisplay() As String
    ReadOnly Property PositionCodeDisplayList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryEmail() As String
    ReadOnly Property PositionDisplayOrder() As Integer
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    Function IsCommitteeMemberAlreadyExist() As Boolean
    Property PositionCodeString() As String
  End Interface
End Namespace
