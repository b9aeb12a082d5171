' Presents one submission as seen by one reviewer. It combines assignment fields (dates, status,
' role, reviewer score) with submission fields (ids, status codes and dates, title, length,
' average score). Every member is read-only, so the object cannot be changed through this
' interface.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerSubmissionsView classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerSubmissionsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CallTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property AssignmentDate() As Date
    ReadOnly Property AssignmentStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AssignmentStatusDate() As Date
    ReadOnly Property AssignmentStatusReasonCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReviewDueDate() As Date
    ReadOnly Property ReviewReceivedDate() As Date
    ''' <summary>
    ''' ReviewerAverageScore and SubmissionAverageScore are both Decimal, and the interface does not
    ''' say how either is computed.
    ''' </summary>
    ReadOnly Property ReviewerAverageScore() As Decimal
    ReadOnly Property AbstractSubmissionId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property AbstractCallCode() As String
    ReadOnly Property SubmissionTypeCode() As String
    ReadOnly Property SubmissionDate() As Date
    ReadOnly Property ExternalStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExternalStatusDate() As Date
    ReadOnly Property InternalStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InternalStatusDate() As Date
    ReadOnly Property AlternateSubmissionNumber() As String
    ''' <summary>
    ''' PrimaryTopicCode is an ICode here but a String on IAbstractSubmission, so values moved
    ''' between the two need converting.
    ''' </summary>
    ReadOnly Property PrimaryTopicCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LengthInMinutes() As Integer
    ReadOnly Property Title() As String
    ReadOnly Property SubmissionAverageScore() As Decimal
    ReadOnly Property AbstractSubmissionReviewerId() As Long
  End Interface
End Namespace
