' Declares one transcript exam within an organization and organization unit, with exam type and
' status codes, description, expiration date and read-only audit fields. Read-only properties
' return related collections, and four methods returning Boolean associate or disassociate a
' product and refresh product education data. The collections are its details, CE records,
' programs, program exams, product education, certification requirements, order details, products
' and customer transcripts.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExam classes implement.
  ''' </summary>
  Public Interface ITranscriptExam
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ExamTypeCode() As CALNENIX.API.Core.ICode
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.TranscriptInfo.ITranscriptExamDetails
    ReadOnly Property TranscriptProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
    ReadOnly Property TranscriptProgramExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgramExams
    Property ExamCode() As String
    ReadOnly Property ProductEducationInfo() As CALNENIX.API.ProductInfo.IProductEducationList
    ReadOnly Property CertificationRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetails
    ReadOnly Property CertificationCustomerRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetails
    ''' <summary>
    ''' ProductInfo returns the IProducts collection here, while
    ''' ITranscriptCustomerTranscript.ProductInfo returns a single IProduct.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property TranscriptCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    Property ExamStatusCode() As CALNENIX.API.Core.ICode
    Property ExpirationDate() As Date
    ReadOnly Property TranscriptExamCEs() As CALNENIX.API.TranscriptInfo.ITranscriptExamCEs
    ''' <summary>
    ''' Takes a Long ProductID, the same type as ITranscriptCustomerTranscript.ProductId. VB ignores
    ''' the different casing of ProductID and ProductId across these parameters.
    ''' </summary>
    Function AssociateProduct(ByVal ProductID As Long) As Boolean
    Function DisassociateProduct(ByVal ProductId As Long) As Boolean
    Function RefreshProductEducation() As Boolean
    Function RefreshProductEducationCECredits(ByVal ProductID As Long) As Boolean
    Property ExamTypeCodeString() As String
  End Interface
End Namespace
