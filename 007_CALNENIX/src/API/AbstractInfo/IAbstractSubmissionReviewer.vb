' Describes one reviewer assignment on an abstract submission: who the reviewer is, which
' call-level reviewer or review board entry it relates to, assignment status and dates, review
' cycle details, and read-only navigation to the submission, board, board member, customer,
' evaluations and scorings. Most assignment fields are settable, while the tracking fields, the
' employer ids and the navigation objects are read-only through this interface.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionReviewer classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionReviewerId() As Long
    Property AbstractSubmissionId() As Long
    Property AbstractCallSubmissionTypeReviewerId() As Long
    Property AbstractCallSubmissionTypeReviewBoardId() As Long
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId together name the reviewer as a String plus an Integer;
    ''' the employer ids and the evaluation and batch interfaces use the same pairing.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AssignmentDate() As Date
    ''' <summary>
    ''' AssignmentStatusCode can be assigned here as an ICode or further down as a String through
    ''' AssignmentStatusCodeString, so a caller may set either form.
    ''' </summary>
    Property AssignmentStatusCode() As CALNENIX.API.Core.ICode
    Property AssignmentStatusDate() As Date
    Property AssignmentStatusReasonCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    ReadOnly Property AbstractCallSubmissionTypeReviewBoardInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard
    ReadOnly Property AbstractCallSubmissionTypeReviewerInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AbstractCallSubmissionTypeReviewBoardMemberInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember
    ReadOnly Property AbstractSubmissionReviewerEvaluations() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations
    ReadOnly Property AbstractSubmissionScorings() As CALNENIX.API.AbstractInfo.IAbstractSubmissionScorings
    Property LeadReviewerFlag() As Boolean
    Property ReviewCycle() As Integer
    Property ReviewDueDate() As Date
    Property ReviewReceivedDate() As Date
    Property CommentsFromReviewer() As String
    Property CommentsToReviewer() As String
    Property EventStatusCode() As String
    Property ReviewerAverageScore() As Decimal
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    Property AssignmentStatusCodeString() As String
  End Interface
End Namespace
