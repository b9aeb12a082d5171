' Declares one customer transcript entry: customer, program and sub-program, product, course,
' exam, sponsor and joint sponsor, CE credit type and amount, dates, order line, and certificate
' and grading codes. Raw keys sit beside read-only properties returning the related objects. These
' keys include ProductId, CourseCode, ExamCode, ProgramID, the sponsor ids and the order number.
' The related objects are the customer, order detail, product, program, course, exam and control
' record. GetCECredits and IsTranscriptUnique are its two methods.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerTranscript classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerTranscript
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TranscriptCustomerTranscriptId() As Long
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ProgramTitle() As String
    Property ProductId() As Long
    Property CourseTypeCode() As CALNENIX.API.Core.ICode
    Property UploadBatchId() As String
    ''' <summary>
    ''' Each sponsor is held as a master id, a sub id and a name. The read-only SponsorInfo and
    ''' JointSponsorInfo below return them as ICustomer.
    ''' </summary>
    Property SponsorMasterCustomer() As String
    Property SponsorSubCustomer() As Integer
    Property SponsorName() As String
    Property JointSponsorMasterCustomer() As String
    Property JointSponsorSubCustomer() As Integer
    Property JointSponsorName() As String
    Property LocationName() As String
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECredits() As Decimal
    Property RelatedProductDescription() As String
    Property ActivityTypeCode() As CALNENIX.API.Core.ICode
    Property ContentTypeCode() As CALNENIX.API.Core.ICode
    Property StartDate() As DateTime
    Property EndDate() As DateTime
    Property OrderNumber() As String
    Property OrderLineNumber() As Long
    Property TranscriptVerifyFlag() As Boolean
    Property CertificateDate() As DateTime
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificatePrintedByUser() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property CECreditDate() As DateTime
    Property SubProgram() As String
    Property TestVersion() As String
    Property AttendanceFlag() As Boolean
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Property ExamCode() As String
    Property CourseCode() As String
    Property ProgramID() As String
    Property ExamFormId() As String
    ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ReadOnly Property SponsorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property JointSponsorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerLabelName() As String
    Property AdHocActivityDescription() As String
    Property RequirementId() As String
    ReadOnly Property TranscriptCustomerControlInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl
    ''' <summary>
    ''' OrderNumberLineNumber is read-only, unlike OrderNumber and OrderLineNumber above. It is a
    ''' String, while OrderLineNumber is Long.
    ''' </summary>
    ReadOnly Property OrderNumberLineNumber() As String
    Property PassFailCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' TranscriptStatusCode is an ICode here but a String on ITranscriptCustomerCECreditsView.
    ''' TranscriptStatusCodeString below gives the String form.
    ''' </summary>
    Property TranscriptStatusCode() As CALNENIX.API.Core.ICode
    Property GradeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CertificationCodeList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' GetCECredits is a Sub, so any result surfaces through the object's state, not a return
    ''' value.
    ''' </summary>
    Sub GetCECredits()
    ''' <summary>
    ''' A per-entry Boolean check; ITranscriptCustomerTranscripts declares CheckforUniqueTranscripts
    ''' for the whole collection.
    ''' </summary>
    Function IsTranscriptUnique() As Boolean
    Property PassFailCodeString() As String
    Property TranscriptStatusCodeString() As String
  End Interface
End Namespace
