' Declares one committee member record. It points to its committee through
' FundRaisingEventCommitteeId and to a customer through a String MasterCustomerId plus Integer
' SubCustomerId. Position, participation status, address id, address type and label name can be
' set. The resolved customer, member name, address, task collection, member count and audit fields
' can only be read.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCommitteeMember classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCommitteeMember
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventCommitteeMemberId() As Long
    Property FundRaisingEventCommitteeId() As Long
    ''' <summary>
    ''' MemberCustomer returns an ICustomer and has no setter, so this key pair is the only customer
    ''' reference a caller can write through this interface.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    Property ParticipationStatusDate() As Date
    ''' <summary>
    ''' ParticipationStatusCodeList is a read-only ICodeList, while ParticipationStatusCode above is
    ''' a writable ICode.
    ''' </summary>
    ReadOnly Property ParticipationStatusCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventTasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks
    ReadOnly Property MemberStatusCode() As String
    ReadOnly Property MemberCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MemberName() As String
    ReadOnly Property NumOfMembers() As Long
    ReadOnly Property IsMemberExists() As Boolean
    Property MemberAddressId() As Long
    Property MemberAddressTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MemberAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress
    Property CalculatedLabelName() As String
    Property PositionSubCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
