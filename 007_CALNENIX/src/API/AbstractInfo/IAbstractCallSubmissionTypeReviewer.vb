' Declares one reviewer assigned to a call and submission type. It holds keys, customer identity
' and email, appointment and participation details, optional committee source keys, and a reviewer
' source, role and reason. It also has read-only audit fields, read-only links to related
' customer, reviewer, committee, staff and submission type objects, and read-only assignment
' counts.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewer classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeReviewerId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId form a String and Integer key pair, the same shape used
    ''' by the board member and staff interfaces.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property EmailAddress() As String
    Property AppointmentDate() As Date
    ''' <summary>
    ''' Participation status, reviewer source, role and reason each come as an ICode and as a String
    ''' property.
    ''' </summary>
    Property ParticipationStatusCode() As CALNENIX.API.Core.ICode
    Property ParticipationStatusCodeString() As String
    Property ParticipationStatusDate() As Date
    Property Comments() As String
    Property CommitteeMemberId() As Long
    Property SourceCommitteeMasterCustomerId() As String
    Property SourceCommitteeSubCustomerId() As Integer
    Property ReviewerSourceCode() As CALNENIX.API.Core.ICode
    Property ReviewerSourceCodeString() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AbstractReviewerInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewer
    ReadOnly Property CommitteeMemberInfo() As CALNENIX.API.CommitteeInfo.ICommitteeMember
    ReadOnly Property AbstractCallSubmissionTypeStaffInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff
    ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    ''' <summary>
    ''' Unlike the other read-only links, this one returns a collection rather than a single object.
    ''' </summary>
    ReadOnly Property AbstractSubmissionReviewers() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCodeString() As String
    Property ParticipationReasonCode() As CALNENIX.API.Core.ICode
    Property ParticipationReasonCodeString() As String
    ''' <summary>
    ''' The four counts are read-only Integers, so callers can read them but can't set them through
    ''' this interface.
    ''' </summary>
    ReadOnly Property NumberOfAssignments() As Integer
    ReadOnly Property NumberOfOpenAssignments() As Integer
    ReadOnly Property NoOfPendingAssignmentInvites() As Integer
    ReadOnly Property NoOfDeclinedAssignments() As Integer
  End Interface
End Namespace
