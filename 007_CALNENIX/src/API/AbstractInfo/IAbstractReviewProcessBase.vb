' Holds the settings of one review process step. These are a sequence number, a set of ICode
' values, Boolean flags, an author notification id and e-mail body, free text, audit fields, and a
' read-only collection of e-mail entries. The codes are ICode objects rather than strings.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewProcessBase classes implement.
  ''' </summary>
  Public Interface IAbstractReviewProcessBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractReviewProcessBaseId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ReviewTypeCode() As CALNENIX.API.Core.ICode
    Property StaffReviewStageCode() As CALNENIX.API.Core.ICode
    Property FinalistStageCode() As CALNENIX.API.Core.ICode
    Property RequiresMultipleReviewersCode() As CALNENIX.API.Core.ICode
    Property RequiresSeparateLeadReviewCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' ReviewProcessSequence is a plain Integer, and the interface places no range or uniqueness
    ''' rule on it.
    ''' </summary>
    Property ReviewProcessSequence() As Integer
    Property ReviewProcessEventCode() As CALNENIX.API.Core.ICode
    Property ResultingExternalStatusCode() As CALNENIX.API.Core.ICode
    Property ResultingInternalStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The flags are plain Booleans, so the interface does not tie a flag to related values, such
    ''' as NotifyAuthorFlag to AuthorNotificationServiceNotificationId or
    ''' AuthorNotificationEmailBody.
    ''' </summary>
    Property RequiresStaffActionFlag() As Boolean
    Property RequiresMinimumReviewersInvitedFlag() As Boolean
    Property NotifyAuthorFlag() As Boolean
    Property AuthorNotificationServiceNotificationId() As Long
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
    Property AuthorNotificationEmailBody() As String
    Property RequiresMinimumReviewersAcceptedFlag() As Boolean
    Property RequiresMinimumReviewsCompletedFlag() As Boolean
    Property ResultingAssignmentStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' This property is read-only, so callers cannot assign a different collection through this
    ''' interface, though they can use the collection's own typed members.
    ''' </summary>
    ReadOnly Property AbstractReviewProcessEmailBases() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases
    Property AuthorCanEditFlag() As Boolean
  End Interface
End Namespace
