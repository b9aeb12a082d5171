' Declares a transcript program: its titles, codes, dates, product link, sponsor, joint sponsor
' and location, plus read-only links to related transcripts, credit rules, exams, products and
' customers. It also declares Boolean-returning operations that take order and upload data toward
' transcripts. These operations share an upload batch id, credit type, credit amount and credit
' date as inputs. Callers reach the upload staging rows through the read-only upload collections.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgram classes implement.
  ''' </summary>
  Public Interface ITranscriptProgram
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProgramTitle() As String
    ''' <summary>
    ''' Each of these codes is declared both as an ICode and as a separate String property, and the
    ''' interface does not link the two.
    ''' </summary>
    Property ActivityTypeCode() As CALNENIX.API.Core.ICode
    Property ActivityTypeCodeString() As String
    Property ContentTypeCode() As CALNENIX.API.Core.ICode
    Property ContentTypeCodeString() As String
    Property StartDate() As Date
    Property EndDate() As Date
    Property ValidUntilDate() As Date
    Property PassingGradeCode() As CALNENIX.API.Core.ICode
    Property PassingGradeCodeString() As String
    Property RelatedProductTypeCode() As CALNENIX.API.Core.ICode
    Property RelatedProductTypeCodeString() As String
    ''' <summary>
    ''' The product is identified both by a Long ProductId and by the Subsystem, ParentProduct and
    ''' ProductCode strings.
    ''' </summary>
    Property ProductId() As Int64
    Property Subsystem() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property ApprovedProgramFlag() As Boolean
    Property RelatedProductDescription() As String
    ''' <summary>
    ''' Sponsor, joint sponsor and location each follow the same pattern: a String master id, an
    ''' Integer sub id and a name, with a read-only ICustomer link declared further down.
    ''' </summary>
    Property SponsorMasterCustomer() As String
    Property SponsorSubCustomer() As Integer
    Property SponsorName() As String
    Property JointSponsorMasterCustomer() As String
    Property JointSponsorSubCustomer() As Integer
    Property JointSponsorName() As String
    Property LocationMasterCustomer() As String
    Property LocationSubCustomer() As Integer
    Property LocationName() As String
    ''' <summary>
    ''' SubIssueDate and SubIssueSeq are a Date and an Int64 that sit beside the product fields.
    ''' </summary>
    Property SubIssueDate() As Date
    Property SubIssueSeq() As Int64
    Property RecordCEOnPurchaseFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' These three links are read-only, so callers change their contents through the returned
    ''' collections rather than replacing them.
    ''' </summary>
    ReadOnly Property CustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    ReadOnly Property ProgramCEInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs
    ReadOnly Property ProgramExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgramExams
    Property IncludeSubProductFlag() As Boolean
    Property ProgramId() As String
    Property TestCode() As CALNENIX.API.Core.ICode
    Property TestCodeString() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ReadOnly Property SponsorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property JointSponsorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property LocationInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    Property UploadBatchId() As String
    ''' <summary>
    ''' This second customer-transcript collection is declared apart from CustomerTranscriptInfo,
    ''' and NewTranscriptUpload is likewise declared apart from TranscriptUploads.
    ''' </summary>
    ReadOnly Property NewCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    ReadOnly Property NewTranscriptUpload() As CALNENIX.API.TranscriptInfo.ITranscriptUploads
    ReadOnly Property CECreditTypeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property HasRequiredExams() As Boolean
    ReadOnly Property TranscriptUploads() As CALNENIX.API.TranscriptInfo.ITranscriptUploads
    Property CourseCode() As String
    Property ExamCode() As String
    ''' <summary>
    ''' Dates are passed as Strings here, unlike the Date parameters of the upload methods, and the
    ''' test version is also a String.
    ''' </summary>
    Function PopulateFromOrders(StartDate As String, EndDate As String, CreditType As String, Credits As Decimal, TestVersion As String) As Boolean
    ''' <summary>
    ''' This shares its four parameters with CreateTranscriptFromUploadData, which adds
    ''' IncludeRepeatTranscript as a String rather than a Boolean.
    ''' </summary>
    Function ValidateUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean
    Function CreateTranscriptFromUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, IncludeRepeatTranscript As String) As Boolean
    ''' <summary>
    ''' This overload and the last member differ only by the trailing pstrSubProgram String.
    ''' Overloads lets both sit under one name.
    ''' </summary>
    Overloads Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean
    Function RefreshTranscriptUpload() As Boolean
    Function UploadOrders() As Boolean
    ''' <summary>
    ''' Returns a Long, the same type as ITranscriptUpload.JobId.
    ''' </summary>
    Function GetJobID() As Long
    Overloads Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrSubProgram As String) As Boolean
  End Interface
End Namespace
