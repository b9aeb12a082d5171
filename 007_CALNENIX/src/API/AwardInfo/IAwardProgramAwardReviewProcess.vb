' Contract for one review stage configured on an award. It holds the stage code and sort order, a
' begin and end date window, reviewer type and approval codes, default days to review, a flag for
' using scoring questions, and read-only audit fields. Read-only members reach the stage's
' reviewers, the owning award, the first reviewer and the scoring questions. IsReviewerExists
' takes a customer key (String master id, Integer sub id) and returns a Boolean.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramAwardReviewProcess classes implement.
  ''' </summary>
  Public Interface IAwardProgramAwardReviewProcess
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardProgramAwardReviewProcessId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardId() As Long
    Property ReviewStageCode() As CALNENIX.API.Core.ICode
    Property SortOrder() As Integer
    Property BeginDate() As Date
    Property EndDate() As Date
    Property ReviewerTypeCode() As CALNENIX.API.Core.ICode
    Property ReviewerApprovedForCode() As CALNENIX.API.Core.ICode
    Property DefaultDaysToReview() As Integer
    Property UseScoringQuestionsFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Reviewers() As CALNENIX.API.AwardInfo.IAwardProgramReviewers
    ReadOnly Property AwardInfo() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property FirstReviewer() As CALNENIX.API.AwardInfo.IAwardProgramReviewer
    ReadOnly Property ReviewerQuestions() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions
    Function IsReviewerExists(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
    ''' <summary>
    ''' These give the stage and reviewer type as text beside their ICode forms declared above.
    ''' </summary>
    Property ReviewStageCodeString() As String
    Property ReviewerTypeCodeString() As String
  End Interface
End Namespace
