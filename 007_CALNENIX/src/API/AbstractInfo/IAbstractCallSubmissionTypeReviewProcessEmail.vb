' Declares one notification email tied to a review process step. It holds keys to the step and to
' a base email, recipient codes for staff or reviewer, a notification id and body, and read-only
' audit fields. It also has read-only links to the base email and to the parent step.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewProcessEmail classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewProcessEmail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, so these keys match the Long ids in sibling interfaces.
    ''' </summary>
    Property AbstractCallSubmissionTypeReviewProcessEmailId() As Int64
    Property AbstractCallSubmissionTypeReviewProcessId() As Int64
    Property AbstractReviewProcessEmailBaseId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property StaffOrReviewerCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    Property NotificationserviceNotificationId() As Int64
    Property NotificationEmailBody() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Int64
    Property StaffRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractReviewProcessEmailBaseInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase
    ReadOnly Property AbstractCallSubmissionTypeReviewProcessInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess
  End Interface
End Namespace
