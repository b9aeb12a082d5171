' Describes one abstract submission: a Long id, call and submission type keys, status codes with
' dates, publication and acceptance details, reviewer counts, permission flags and audit fields.
' Related records are reached through read-only properties, including ten child collections and a
' revision status list. Four members are methods: three return Boolean and one is a Sub taking a
' file name.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmission classes implement.
  ''' </summary>
  Public Interface IAbstractSubmission
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as the Long used for ids in the other AbstractInfo interfaces.
    ''' </summary>
    Property AbstractSubmissionId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property AbstractRelatedSubmissionId() As Int64
    Property SubmissionDate() As Date
    ''' <summary>
    ''' Many codes come as an ICode and String pair, such as ExternalStatusCode and
    ''' ExternalStatusCodeString. Both are settable, and the interface does not keep them in step.
    ''' </summary>
    Property ExternalStatusCode() As CALNENIX.API.Core.ICode
    Property ExternalStatusCodeString() As String
    Property ExternalStatusReasonCode() As CALNENIX.API.Core.ICode
    Property ExternalStatusReasonCodeString() As String
    Property AcceptedAsSubmissionTypeCode() As CALNENIX.API.Core.ICode
    Property AcceptedAsSubmissionTypeCodeString() As String
    Property ConsiderForOtherTypeFlag() As Boolean
    Property AcceptedForProductId() As Int64
    Property AcceptedForParentProduct() As String
    Property AcceptedForProductCode() As String
    Property AcceptedForProductSubsystem() As String
    Property IssueSequence() As Int64
    Property SupplementSequence() As Int64
    Property IssueDate() As Date
    Property PageNumber() As String
    Property AlternateSubmissionNumber() As String
    Property CategoryCode() As CALNENIX.API.Core.ICode
    Property CategoryCodeString() As String
    Property ExpertiseLevelCode() As CALNENIX.API.Core.ICode
    Property ExpertiseLevelCodeString() As String
    Property LengthInMinutes() As Integer
    Property Title() As String
    Property SubmissionDisclosureReceivedFlag() As Boolean
    Property PermissionToRecordFlag() As Boolean
    Property PermissionToPublishFlag() As Boolean
    Property PermissionToPhotographFlag() As Boolean
    Property LeadReviewerRecommendationCode() As CALNENIX.API.Core.ICode
    Property LeadReviewerRecommendationCodeString() As String
    Property EditorComments() As String
    Property FinalistFlag() As Boolean
    Property AcceptedFlag() As Boolean
    ''' <summary>
    ''' The reviewer counts, including NumberOfInvitedReviewers further down, are separate settable
    ''' Integers. The interface enforces no relation among them, for example that completed reviews
    ''' stay at or below accepted reviewers.
    ''' </summary>
    Property MinNumberOfRequiredReviewers() As Integer
    Property NumberOfAcceptedReviewers() As Integer
    Property NumberOfCompletedReviews() As Integer
    Property RequiresStaffActionFlag() As Boolean
    Property Comments() As String
    Property FinalReviewCompletedFlag() As Boolean
    Property TransferredFlag() As Boolean
    Property FinalDecisionFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' AbstractCallSubmissionTypeInfo and AcceptedAbstractCallSubmissionTypeInfo both return
    ''' IAbstractCallSubmissionType and are both read-only.
    ''' </summary>
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    ReadOnly Property AbstractCallSubmissionTypeProductLinkInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property SubscriptionIssueInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    ''' <summary>
    ''' The child collections are read-only properties, so callers work with the returned collection
    ''' but cannot assign a new one through this interface.
    ''' </summary>
    ReadOnly Property AbstractSubmissionActivities() As CALNENIX.API.AbstractInfo.IAbstractSubmissionActivities
    ReadOnly Property AbstractSubmissionAuthors() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors
    ReadOnly Property AbstractSubmissionFiles() As CALNENIX.API.AbstractInfo.IAbstractSubmissionFiles
    ReadOnly Property AbstractSubmissionKeywords() As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords
    ReadOnly Property AbstractSubmissionProductLinks() As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks
    ReadOnly Property AbstractSubmissionRequirements() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements
    ReadOnly Property AbstractSubmissionReviewers() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers
    ReadOnly Property AbstractSubmissionTextBlocks() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlocks
    ReadOnly Property AbstractSubmissionTopics() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopics
    ReadOnly Property AbstractSubmissionDisclosures() As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures
    Property InternalStatusCode() As CALNENIX.API.Core.ICode
    Property InternalStatusCodeString() As String
    Property ExternalStatusDate() As Date
    Property InternalStatusDate() As Date
    ReadOnly Property AcceptedAbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    ''' <summary>
    ''' PrimaryTopicCode is a plain String here, unlike the ICode of the same name on
    ''' IAbstractReviewerSubmissionsView.
    ''' </summary>
    Property PrimaryTopicCode() As String
    Property EventStatusCode() As String
    Property NumberOfInvitedReviewers() As Integer
    Property IsSubmissionFileDeleteRequired() As Boolean
    ReadOnly Property AbstractSubmissionRevisionStatusList() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatuses
    Property SubmissionAverageScore() As Decimal
    ReadOnly Property CanEditSubmission() As Boolean
    ''' <summary>
    ''' DeleteServerSideSubmissionFile, IsSubmissionFileDeleteRequired and FileNamesToDelete are
    ''' declared independently. The interface fixes no order of calls among them.
    ''' </summary>
    Function DeleteServerSideSubmissionFile() As Boolean
    Function IsSubmissionAllowed() As Boolean
    ''' <summary>
    ''' The customer id pair is passed by value, the default when ByRef is not given, so the method
    ''' cannot replace the caller's variables.
    ''' </summary>
    Function IsPrimaryAuthorAllowToSubmit(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
    Sub FileNamesToDelete(ByVal FileName As String)
  End Interface
End Namespace
