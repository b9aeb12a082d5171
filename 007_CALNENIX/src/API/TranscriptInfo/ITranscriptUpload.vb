' Declares one staged transcript upload row. It is identified by a Long sequence number, a Long
' job id and a String batch id. It carries the program, customer, order, credit, attendance and
' result fields for that row. The row's upload status and uploaded flag can be written, while its
' audit fields are read-only.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptUpload classes implement.
  ''' </summary>
  Public Interface ITranscriptUpload
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' SequenceNumber is also the Long that ITranscriptUploads.Fill takes.
    ''' </summary>
    Property SequenceNumber() As Long
    Property JobId() As Long
    Property UploadBatchId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProgramTitle() As String
    Property SubProgram() As String
    Property AdHocActivityDescription() As String
    Property CECredits() As Decimal
    Property CECreditDate() As Date
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property LastName() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ProductId() As Long
    Property AttendanceFlag() As Boolean
    Property TestVersion() As String
    Property Comments() As String
    ''' <summary>
    ''' PassFailCode, TranscriptStatusCode and GradeCode are each paired with a separate String
    ''' property, and the interface does not link them.
    ''' </summary>
    Property PassFailCode() As CALNENIX.API.Core.ICode
    Property PassFailCodeString() As String
    Property TranscriptStatusCode() As CALNENIX.API.Core.ICode
    Property TranscriptStatusCodeString() As String
    ''' <summary>
    ''' Both the status text and UploadedFlag are writable, so callers can set them directly on each
    ''' row.
    ''' </summary>
    Property UploadStatusDescription() As String
    Property UploadedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ExamFormId() As String
    Property ProgramID() As String
    ''' <summary>
    ''' In this interface CECreditTypeCode is a plain String, not an ICode as in the credit-rule
    ''' interfaces.
    ''' </summary>
    Property CECreditTypeCode() As String
    Property ExamCode() As String
    Property CourseCode() As String
    Property StartDate() As Date
    Property EndDate() As Date
    Property LocationName() As String
    Property GradeCode() As CALNENIX.API.Core.ICode
    Property GradeCodeString() As String
  End Interface
End Namespace
