' Contract for an award nominee on IBusinessObject, keyed by organization, organization unit,
' nominee id, award id and the master and sub customer pair. Its status is held both as an ICode
' and as a String, with a status date. Read-only members expose the nominee's conditions,
' nominations, reviewers and recognitions, along with the customer and award program objects. They
' also give name strings, a review process list, an eligibility flag and the employer's customer
' pair. The online-created flag, the point-of-contact fields and the three score values are
' settable.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominee classes implement.
  ''' </summary>
  Public Interface IAwardNominee
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardNomineeId() As Long
    Property AwardId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property NomineeStatusCode() As CALNENIX.API.Core.ICode
    Property NomineeStatusCodeString() As String
    Property NomineeStatusDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Conditions() As CALNENIX.API.AwardInfo.IAwardNomineeConditions
    ReadOnly Property Nominations() As CALNENIX.API.AwardInfo.IAwardNomineeNominations
    ReadOnly Property Reviewers() As CALNENIX.API.AwardInfo.IAwardNomineeReviewers
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property NomineeLastFirstName() As String
    ReadOnly Property NomineeLabelName() As String
    ReadOnly Property Recognitions() As CALNENIX.API.AwardInfo.IAwardProgramRecognitions
    Property NomineeCreatedOnlineFlag() As Boolean
    Property PointofContactName() As String
    Property PointofContactPhone() As String
    Property PointofContactEmailAddress() As String
    Property PointofContactEmployer() As String
    ''' <summary>
    ''' TotalScore is a Long, while AverageScore and MedianScore are Decimal, so the average and
    ''' median can hold fractional values such as 3.5 that the total cannot.
    ''' </summary>
    Property TotalScore() As Long
    Property AverageScore() As Decimal
    Property MedianScore() As Decimal
    ReadOnly Property NomineeRecognitions() As CALNENIX.API.AwardInfo.IAwardNomineeRecognitions
    ReadOnly Property ReviewProcessList() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList
    ReadOnly Property IsEligibleForRecognition() As Boolean
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
  End Interface
End Namespace
