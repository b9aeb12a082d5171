' Describes the education settings of a product. These cover activity, content, passing grade,
' exam type and transcript link method codes; sponsor, joint sponsor and proctor customers;
' generation flags; and program, exam and course codes. Read-only Program, Exam, Course, customer
' objects and an EducationCEs collection sit beside them.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductEducation classes implement.
  ''' </summary>
  Public Interface IProductEducation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ActivityTypeCode() As CALNENIX.API.Core.ICode
    Property ActivityTypeCodeString() As String
    Property ContentTypeCode() As CALNENIX.API.Core.ICode
    Property ContentTypeCodeString() As String
    Property PassingGradeCode() As CALNENIX.API.Core.ICode
    Property PassingGradeCodeString() As String
    Property ExamTypeCode() As CALNENIX.API.Core.ICode
    Property ExamTypeCodeString() As String
    ''' <summary>
    ''' Sponsor, joint sponsor and proctor are each given as a String master id plus an Int32 sub
    ''' id, with a read-only ICustomer property of matching name.
    ''' </summary>
    Property SponsorMasterCustomer() As String
    Property SponsorSubCustomer() As Int32
    Property JointSponsorMasterCustomer() As String
    Property JointSponsorSubCustomer() As Int32
    Property ValidUntilDate() As DateTime
    Property GenerateExamIdFlag() As Boolean
    Property GeneratePasswordFlag() As Boolean
    Property ProctorMasterCustomer() As String
    Property ProctorSubCustomer() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property EducationCEs() As CALNENIX.API.ProductInfo.IProductEducationCEs
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' IsProgramIdValidated is settable, while IsProgramIdValid, IsExamValid and IsCourseValid are
    ''' read-only.
    ''' </summary>
    Property IsProgramIdValidated() As Boolean
    ReadOnly Property IsProgramIdValid() As Boolean
    ReadOnly Property Exam() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ReadOnly Property IsExamValid() As Boolean
    ReadOnly Property JointSponsorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProctorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SponsorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Program() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    ReadOnly Property IsCourseValid() As Boolean
    ReadOnly Property Course() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ''' <summary>
    ''' ProgramId, ExamCode and CourseCode are settable Strings, while Program, Exam and Course are
    ''' read-only TranscriptInfo objects.
    ''' </summary>
    Property ProgramId() As String
    Property TranscriptLinkMethodCode() As CALNENIX.API.Core.ICode
    Property TranscriptLinkMethodCodeString() As String
    Property ExamCode() As String
    Property CourseCode() As String
    ''' <summary>
    ''' ProductDescription and MeetingProductLocationCity are read-only, unlike the other String
    ''' members here.
    ''' </summary>
    ReadOnly Property ProductDescription() As String
    ReadOnly Property MeetingProductLocationCity() As String
  End Interface
End Namespace
