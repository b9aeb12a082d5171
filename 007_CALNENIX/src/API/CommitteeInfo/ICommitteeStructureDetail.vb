' Declares one detail line of a committee structure: a position on a committee from a begin date,
' how many members it has, its term and voting status codes, the customer it represents, and an
' optional source committee and position. The audit fields and the concurrency id are read-only,
' and so are the linked customer, structure master and source position list objects.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureDetail classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommitteeMasterCustomer() As String
    ''' <summary>
    ''' Sub-customer ids here are Int32, while NumberOfMembers and the detail id are Int64.
    ''' </summary>
    Property CommitteeSubCustomer() As Int32
    Property BeginDate() As DateTime
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property PositionCodeString() As String
    Property RepresentingMasterCustomer() As String
    Property RepresentingSubCustomer() As Int32
    Property NumberOfMembers() As Int64
    Property TermCode() As CALNENIX.API.Core.ICode
    Property TermCodeString() As String
    Property VotingStatusCode() As CALNENIX.API.Core.ICode
    Property VotingStatusCodeString() As String
    Property SourceCommitteeMasterCustomer() As String
    Property SourceCommitteeSubCustomer() As Int32
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property SourceCommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeStructureMaster() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
    ReadOnly Property RepresentingCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SourcePositionList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' This is declared separately from the writable NumberOfMembers, so a caller can compare the
    ''' two.
    ''' </summary>
    ReadOnly Property CurrentCommitteeMemberCountForPosition() As Int32
    Property SourcePositionCode() As CALNENIX.API.Core.ICode
    Property SourcePositionCodeString() As String
    Property PositionSubCode() As CALNENIX.API.Core.ICode
    Property PositionSubCodeString() As String
    Property SourcePositionSubCode() As CALNENIX.API.Core.ICode
    Property SourcePositionSubCodeString() As String
    Property CommitteeStructureDetailId() As Int64
  End Interface
End Namespace
