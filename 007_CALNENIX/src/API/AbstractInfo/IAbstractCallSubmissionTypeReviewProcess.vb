' Declares one step of the review process for a call and submission type. It holds the step's
' order and triggering event code, the external, internal and assignment statuses it results in,
' who gets notified, what authors may do, outcome flags, and read-only audit fields. It links to a
' base process both by id and by a read-only object, and holds its notification emails as a child
' collection.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewProcess classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewProcess
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The row has two keys: its own id, and AbstractReviewProcessBaseId, which pairs with the
    ''' read-only AbstractReviewProcessBaseInfo further down.
    ''' </summary>
    Property AbstractCallSubmissionTypeReviewProcessId() As Long
    Property AbstractReviewProcessBaseId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property ReviewProcessSequence() As Integer
    ''' <summary>
    ''' Each status and event code here is exposed as an ICode and again as a String property near
    ''' the end of the interface.
    ''' </summary>
    Property ReviewProcessEventCode() As CALNENIX.API.Core.ICode
    Property ResultingExternalStatusCode() As CALNENIX.API.Core.ICode
    Property ResultingInternalStatusCode() As CALNENIX.API.Core.ICode
    Property RequiresStaffActionFlag() As Boolean
    Property AuthorCanEditFlag() As Boolean
    Property NotifyAuthorFlag() As Boolean
    ''' <summary>
    ''' A Long notification id and a free-text body sit side by side. The interface does not say
    ''' which one is used when both are set.
    ''' </summary>
    Property AuthorNotificationServiceNotificationId() As Long
    Property AuthorNotificationEmailBody() As String
    Property NotifyReviewerFlag() As Boolean
    Property NotifyStaffFlag() As Boolean
    Property CreateAuthorCustomerActivityFlag() As Boolean
    Property EventCaptionText() As String
    Property EventExplanationText() As String
    Property Comments() As String
    Property FinalistFlag() As Boolean
    Property AcceptedFlag() As Boolean
    Property FinalReviewCompletedFlag() As Boolean
    Property FinalDecisionFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractCallSubmissionTypeReviewProcessEmails() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails
    Property ResultingAssignmentStatusCode() As CALNENIX.API.Core.ICode
    Property RequiresMinimumReviewersInvitedFlag() As Boolean
    Property RequiresMinimumReviewersAcceptedFlag() As Boolean
    Property RequiresMinimumReviewsCompletedFlag() As Boolean
    ReadOnly Property AbstractReviewProcessBaseInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Property ResultingAssignmentStatusCodeString() As String
    Property ResultingExternalStatusCodeString() As String
    Property ResultingInternalStatusCodeString() As String
    Property ReviewProcessEventCodeString() As String
  End Interface
End Namespace
