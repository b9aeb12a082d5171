' Declares the setup of one submission type under an abstract call: date windows, review rules,
' limits, attachment rules, feature flags and many child control collections. Writable members
' hold the configuration, while audit stamps, child collections, activity checks and totals are
' read-only. Several review and validation codes can be set either as an ICode or through a String
' twin. Four functions change the assignment state of reviewers in bulk.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionType classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Carries the same organization, unit and call code trio as IAbstractCall, and
    ''' AbstractCallInfo returns the call as an IAbstractCall object.
    ''' </summary>
    Property AbstractCallCode() As String
    Property Description() As String
    ''' <summary>
    ''' There are two start and end pairs, one for the submission type and one for web submittal,
    ''' followed by single final review and announcement dates.
    ''' </summary>
    Property SubmissionTypeStartDate() As DateTime
    Property SubmissionTypeEndDate() As DateTime
    Property ReviewTypeCode() As CALNENIX.API.Core.ICode
    Property ReviewBlindRuleCode() As CALNENIX.API.Core.ICode
    Property ReviewerApprovedForCode() As CALNENIX.API.Core.ICode
    Property WebSubmittalStartDate() As DateTime
    Property WebSubmittalEndDate() As DateTime
    Property FinalReviewDate() As DateTime
    Property AnnouncementDate() As DateTime
    ''' <summary>
    ''' These Default counts are Int32, like the Max limits further down. Only MaxFileSizeMB is
    ''' Int64.
    ''' </summary>
    Property DefaultDaysToReview() As Int32
    Property DefaultMinReqReviewersPerSubmission() As Int32
    Property DefaultMaxReviewerAssignments() As Int32
    Property DefaultMaxReviewerOpenAssignments() As Int32
    Property PrimaryAuthorMustBeMemberFlag() As Boolean
    ''' <summary>
    ''' Holds one procedure name as text. GetAuthorValidationStoredProcedureList returns a
    ''' DataTable.
    ''' </summary>
    Property AuthorValidationStoredProcedure() As String
    ''' <summary>
    ''' The type-wide caps for total, finalist and accepted submissions each have a read-only total
    ''' with a similar name further down. The per-author Default caps follow them.
    ''' </summary>
    Property MaxSubmissions() As Int32
    Property MaxFinalistSubmissions() As Int32
    Property MaxAcceptedSubmissions() As Int32
    Property DefaultMaxSubmissionsPerAuthor() As Int32
    Property DefaultMaxAcceptedSubmissionsPerAuthor() As Int32
    Property AllowViewingByAllAuthorsFlag() As Boolean
    ''' <summary>
    ''' Attachment settings are a minimum and maximum count, a web flag, and a size in megabytes
    ''' held as Int64.
    ''' </summary>
    Property MinAttachments() As Int32
    Property MaxAttachments() As Int32
    Property AllowWebAttachmentFlag() As Boolean
    Property MaxFileSizeMB() As Int64
    ''' <summary>
    ''' Topic and keyword validation each have a control code and a validation code. All four also
    ''' have String twins at the end of the interface.
    ''' </summary>
    Property ValidateTopicControlCode() As CALNENIX.API.Core.ICode
    Property ValidationTopicCode() As CALNENIX.API.Core.ICode
    Property ValidateKeywordControlCode() As CALNENIX.API.Core.ICode
    Property ValidationKeywordCode() As CALNENIX.API.Core.ICode
    Property StaffReviewStageFlag() As Boolean
    Property FinalistStageFlag() As Boolean
    Property RequiresSeparateLeadReviewFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ''' <summary>
    ''' Audit stamps and ConcurrencyId have no setter here, so callers cannot assign them through
    ''' this interface.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' This code is writable but has no String twin, unlike the review and validation codes.
    ''' </summary>
    Property SubmissionTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractCallInfo() As CALNENIX.API.AbstractInfo.IAbstractCall
    ReadOnly Property AbstractSubmissions() As CALNENIX.API.AbstractInfo.IAbstractSubmissions
    ReadOnly Property AbstractCallSubmissionTypeAuthorDisclosureControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls
    ReadOnly Property AbstractCallSubmissionTypeDisclosureQuestionControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls
    ReadOnly Property AbstractCallSubmissionTypeKeywords() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeywords
    ReadOnly Property AbstractCallSubmissionTypeTopics() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopics
    ReadOnly Property AbstractCallSubmissionTypeProductLinks() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks
    ReadOnly Property AbstractCallSubmissionTypeReviewBoards() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards
    ReadOnly Property AbstractCallSubmissionTypeReviewers() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers
    ReadOnly Property AbstractCallSubmissionTypeReviewerEvaluationControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls
    ReadOnly Property AbstractCallSubmissionTypeStaffs() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaffs
    ReadOnly Property AbstractCallSubmissionTypeScoringControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls
    ReadOnly Property AbstractCallSubmissionTypeTextBlockControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls
    ReadOnly Property VolunteerEventJob() As CALNENIX.API.VolunteerInfo.IVolunteerEventJob
    ''' <summary>
    ''' These activity and permission checks are read-only Booleans, so the interface gives no way
    ''' to set them directly.
    ''' </summary>
    ReadOnly Property IsSubmissionTypeActive() As Boolean
    ReadOnly Property IsSubmissionAllowed() As Boolean
    ReadOnly Property IsWebSubmissionAllowed() As Boolean
    ReadOnly Property TotalSubmissions() As Int64
    ReadOnly Property TotalCallStructureFinalistSubmissions() As Int64
    ReadOnly Property TotalSubmissionTypeAcceptedSubmissions() As Int64
    Property WebSubmittalOverrideCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractCallSubmissionTypeInstructions() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstructions
    ReadOnly Property AbstractCallSubmissionTypeReviewProcessList() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList
    Property AllowSubmissionRequirementsFlag() As Boolean
    Property SetupCompletedFlag() As Boolean
    ReadOnly Property AbstractCallSubmissionTypeFileTypeControls() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls
    ReadOnly Property TotalSubmissionsNeedStaffAction() As Int64
    ReadOnly Property TotalSubmissionsUnassigned() As Int64
    ReadOnly Property TotalSubmissionsAwaitingFinalDecision() As Int64
    ReadOnly Property StaffNamesAndRoles() As String
    Property AllowSubmitterUpdateAfterAcceptFlag() As Boolean
    Property AllowRvwrsToSelectSubmissionsFlag() As Boolean
    ''' <summary>
    ''' A run of writable Use...Flag Booleans, one for each optional submission feature.
    ''' </summary>
    Property UseCategoryFlag() As Boolean
    Property UseAudienceLevelOfExpertiseFlag() As Boolean
    Property UseLengthInMinutesFlag() As Boolean
    Property UsePermissionToPublishFlag() As Boolean
    Property UsePermissionToRecordFlag() As Boolean
    Property UsePermissionToPhotographFlag() As Boolean
    Property UseAuthorDisclosureQuestionFlag() As Boolean
    Property UseSubmissionDisclosureQuestionFlag() As Boolean
    Property UseTextBlocksFlag() As Boolean
    Property UseTopicsFlag() As Boolean
    Property UseKeywordsFlag() As Boolean
    Property ContributorDesignationCode() As CALNENIX.API.Core.ICode
    Property EnableCategoryForAuthorEntryFlag() As Boolean
    Property UseSubmitterPresentingFlag() As Boolean
    Function GetAuthorValidationStoredProcedureList() As DataTable
    ''' <summary>
    ''' Takes the reviewer ids as a single string plus a cancel Boolean. Withdraw takes that Boolean
    ''' first, while this method takes it second.
    ''' </summary>
    Function InactivateReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds As String, CancelCurrentReviewAssignments As Boolean, InactivationReason As String, Comments As String) As Boolean
    ''' <summary>
    ''' Decline has no cancel option, and Reactivate takes only the id string. All four methods
    ''' return a Boolean.
    ''' </summary>
    Function DeclineReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds As String, DeclineReason As String, Comments As String) As Boolean
    Function WithdrawReviewersFromSubTypeAssignment(CancelCurrentReviewAssignments As Boolean, AbsCallSubTypeReviewerIds As String, WithdrawalReason As String, Comments As String) As Boolean
    Function ReactivateReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds As String) As Boolean
    ''' <summary>
    ''' String twins of six ICode properties above. ReviewBlindRuleCode, SubmissionTypeCode,
    ''' WebSubmittalOverrideCode and ContributorDesignationCode have no twin.
    ''' </summary>
    Property ReviewTypeCodeString() As System.String
    Property ReviewerApprovedForCodeString() As System.String
    Property ValidateKeywordControlCodeString() As System.String
    Property ValidateTopicControlCodeString() As System.String
    Property ValidationKeywordCodeString() As System.String
    Property ValidationTopicCodeString() As System.String
  End Interface
End Namespace
