' Describes one customer's progress against one option of a certification requirement. It ties a
' requirement detail to the order line, transcript entry, course, exam or program recorded against
' it. Writable fields carry key values, CE credits, completion and acceptance flags, and order
' references. Read-only properties return the linked objects and display labels. Most codes come
' with a String twin.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerRequirementDetail classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerRequirementDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' OrganizationId, OrganizationUnitId, CertificationCode, RequirementId, OptionNumber,
    ''' MasterCustomerId and SubCustomerId, together with ApplicationDate, are the values
    ''' ICertificationCustomerRequirementDetails.Fill takes, in that order. RegistrationDate is not
    ''' among Fill's parameters.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    Property RequirementId() As CALNENIX.API.Core.ICode
    Property RequirementIdString() As String
    Property OptionNumber() As Integer
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RegistrationDate() As Date
    Property RequirementTypeCode() As CALNENIX.API.Core.ICode
    Property RequirementTypeCodeString() As String
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    Property GradeCode() As CALNENIX.API.Core.ICode
    Property GradeCodeString() As String
    Property Description() As String
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECreditTypeCodeString() As String
    Property CECredits() As Decimal
    Property CECreditDate() As Date
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property OrderDate() As Date
    Property CompletedFlag() As Boolean
    Property CompletedDate() As Date
    Property AcceptedFlag() As Boolean
    Property TranscriptCustomerTranscriptId() As Long
    Property UploadBatchId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CEEarned sits beside CECredits as a second writable Decimal; nothing here derives one from
    ''' the other.
    ''' </summary>
    Property CEEarned() As Decimal
    ReadOnly Property OptionType() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' CRTRequirementDetailInfo returns an ICertificationRequirementDetail, whose own
    ''' CustomerRequirementDetails returns the collection type holding this interface, so the two
    ''' can be walked in either direction.
    ''' </summary>
    ReadOnly Property CRTRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property TrnCusTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript
    ReadOnly Property TRNProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Property CourseCode() As String
    Property ExamCode() As String
    ReadOnly Property TranscriptProgramTitle() As String
    Property ProgramId() As String
    ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerLabelName() As String
    Property ApplicationDate() As DateTime
    Property CourseTypeCode() As CALNENIX.API.Core.ICode
    Property CourseTypeCodeString() As String
    Property PreviousCertification() As CALNENIX.API.Core.ICode
    Property PreviousCertificationString() As String
    Property AddToTranscriptFlag() As Boolean
    ReadOnly Property CertificationRequirementDetailDescription() As String
  End Interface
End Namespace
