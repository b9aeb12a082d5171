' Contract for one reviewer's assignment to a nominee within an award. It holds review status and
' stage, assignment, review and due dates, a score with average and median values, and comments.
' Read-only members reach the reviewer's customer record and employer, the review process, the
' nominee, the nomination reviewers, and the scoring entries and questions. Three functions return
' total, average and median scores.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeReviewer classes implement.
  ''' </summary>
  Public Interface IAwardNomineeReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardNomineeReviewerId() As Long
    Property AwardId() As Long
    Property AwardNomineeId() As Long
    Property AwardReviewerId() As Long
    Property ReviewStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Status and stage each appear twice, as an ICode object and as a String, so an implementation
    ''' serves both forms of the same value.
    ''' </summary>
    Property ReviewStatusCodeString() As String
    Property ReviewStageCode() As CALNENIX.API.Core.ICode
    Property ReviewStageCodeString() As String
    Property AssignedDate() As Date
    Property ReviewDate() As Date
    Property Score() As Integer
    Property AverageScore() As Decimal
    Property MedianScore() As Decimal
    Property ReviewDueDate() As Date
    Property Comments() As String
    ReadOnly Property Reviewer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ReviewerLastFirstName() As String
    ReadOnly Property ReviewerLabelName() As String
    ReadOnly Property Employer() As String
    ReadOnly Property AwardReviewProcess() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess
    ReadOnly Property ViewDetails() As String
    ReadOnly Property FormattedReviewerScoring() As String
    ReadOnly Property ReviewerScorings() As CALNENIX.API.AwardInfo.IAwardReviewerScorings
    ReadOnly Property ReviewerQuestions() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions
    ReadOnly Property RequiredResponsesProvidedFlag() As Boolean
    ReadOnly Property AwardNomineeInfo() As CALNENIX.API.AwardInfo.IAwardNominee
    ReadOnly Property NominationReviewers() As CALNENIX.API.AwardInfo.IAwardNominationReviewers
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    ''' <summary>
    ''' These functions return Double while the AverageScore and MedianScore properties are Decimal,
    ''' so storing a calculated result in them involves a Double-to-Decimal conversion.
    ''' </summary>
    Function CalculateAverageScore() As Double
    Function CalculateMedianScore() As Double
    Function CalculateTotalScore() As Double
  End Interface
End Namespace
