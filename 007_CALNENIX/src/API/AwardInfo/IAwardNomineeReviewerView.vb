' Flattened row joining one reviewer assignment with its nominee, award and review process. It
' holds reviewer and nominee customer keys, the nominee label name, the award name and reviewer
' instructions, stage, status, due date and average score, and the review process date range.
' ReviewerInfo returns the full IAwardNomineeReviewer record behind the row.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeReviewerView classes implement.
  ''' </summary>
  Public Interface IAwardNomineeReviewerView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property NomineeReviewerId() As Long
    ReadOnly Property ReviewStageCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReviewDueDate() As Date
    ReadOnly Property NomineeId() As Long
    ReadOnly Property NomineeMasterCustomerId() As String
    ReadOnly Property NomineeSubCustomerId() As Integer
    ReadOnly Property NomineeLabelName() As String
    ReadOnly Property AwardId() As Long
    ReadOnly Property AwardName() As String
    ReadOnly Property AwardReviewerInstructions() As String
    ReadOnly Property AwardUsePointOfContactFlag() As Boolean
    ReadOnly Property ReviewProcessId() As Long
    ReadOnly Property ReviewStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReviewerMasterCustomerId() As String
    ReadOnly Property ReviewerSubCustomerId() As Integer
    ReadOnly Property AwardReviewerId() As Long
    ReadOnly Property ReviewAverageScore() As Decimal
    ReadOnly Property ReviewerInfo() As CALNENIX.API.AwardInfo.IAwardNomineeReviewer
    ''' <summary>
    ''' This is the only member the view lets callers set; every other member here is read-only.
    ''' </summary>
    Property AwardQuestionsRequiredFlag() As Boolean
    ReadOnly Property AwardAttachmentsRequiredFlag() As Boolean
    ReadOnly Property ReviewProcessBeginDate() As Date
    ReadOnly Property ReviewProcessEndDate() As Date
  End Interface
End Namespace
