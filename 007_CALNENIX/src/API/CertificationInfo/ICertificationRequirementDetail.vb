Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationRequirementDetail classes implement.
  ''' </summary>
  Public Interface ICertificationRequirementDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OptionNumber() As Integer
    Property RequirementTypeCode() As CALNENIX.API.Core.ICode
    Property CourseTypeCode() As CALNENIX.API.Core.ICode
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECredits() As Decimal
    Property Description() As String
    Property RequirementMetCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerRequirementDetails() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
    Property PreviousCertification() As CALNENIX.API.Core.ICode
    Property ProgramID() As String
    Property CourseCode() As String
    Property ExamCode() As String
    Property PassingGradeCode() As CALNENIX.API.Core.ICode
    Property CertificationCode() As String
    Property RequirementId() As String
    ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property Comments() As String
    Property RequirementMetCodeString() As String
    Property RequirementTypeCodeString() As String
  End Interface
End Namespace
