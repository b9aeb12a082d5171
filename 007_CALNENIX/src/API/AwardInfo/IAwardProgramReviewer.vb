' Contract for one reviewer registered on an award. It holds a customer key (String master id and
' Integer sub id), reviewer status and review stage each as ICode and String, and read-only audit
' fields. Read-only members reach the reviewer's customer record, primary email and phone, names,
' primary employer, the linked review process and the award.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramReviewer classes implement.
  ''' </summary>
  Public Interface IAwardProgramReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardReviewerId() As Long
    Property AwardId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ReviewerStatusCode() As CALNENIX.API.Core.ICode
    Property ReviewerStatusCodeString() As String
    Property ReviewStageCode() As CALNENIX.API.Core.ICode
    Property ReviewStageCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Reviewer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ReviewerPrimaryEmail() As String
    ReadOnly Property ReviewerPrimaryPhone() As String
    ReadOnly Property ReviewerLastFirstName() As String
    ReadOnly Property ReviewerLabelName() As String
    ''' <summary>
    ''' This Long id has the same type as
    ''' IAwardProgramAwardReviewProcess.AwardProgramAwardReviewProcessId, and ReviewProcessInfo
    ''' returns an IAwardProgramAwardReviewProcess.
    ''' </summary>
    Property AwardProgramAwardReviewProcessId() As Long
    ReadOnly Property ReviewProcessInfo() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess
    ReadOnly Property AwardInfo() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property PrimaryEmployerName() As String
  End Interface
End Namespace
