' Declares one person's membership of a review board: the board id and customer keys, role,
' appointment and participation details, and optional committee source keys. It also has read-only
' links to the board, reviewers, customer, committee and committee member. Role, status and reason
' each appear as an ICode and as a String.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewBoardMember classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewBoardMember
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The board id, MasterCustomerId and SubCustomerId are the same three values that the members
    ''' collection's Fill takes.
    ''' </summary>
    Property AbstractCallSubmissionTypeReviewBoardId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCodeString() As String
    Property AppointmentDate() As Date
    Property ParticipationStatusDate() As Date
    Property ChairFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractCallSubmissionTypeReviewBoardInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard
    ReadOnly Property AbstractReviewersInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewers
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    Property ParticipationStatusCodeString() As String
    Property EmailAddress() As String
    Property ParticipationReasonCode() As CALNENIX.API.Core.ICode
    Property ParticipationReasonCodeString() As String
    Property CommitteeMemberId() As Long
    Property SourceCommitteeMasterCustomerId() As String
    Property SourceCommitteeSubCustomerId() As Integer
    ''' <summary>
    ''' CommitteeInfo is typed as ICustomer, not as a committee type, so the committee is reached
    ''' through the customer API.
    ''' </summary>
    ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeMemberInfo() As CALNENIX.API.CommitteeInfo.ICommitteeMember
  End Interface
End Namespace
