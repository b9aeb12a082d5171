' Declares one row read from an ASCII transcript upload. It holds the customer, program, credit,
' result and error fields for that row, plus a read-only link to the matching program credit rule.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptUploadASCII classes implement.
  ''' </summary>
  Public Interface ITranscriptUploadASCII
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The job id here is named ReportingJobId, whereas ITranscriptUpload calls its Long JobId.
    ''' </summary>
    Property ReportingJobId() As Long
    Property UploadBatchId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property LastName() As String
    Property Option1() As String
    Property Option2() As String
    Property SubProgram() As String
    Property ParentProduct() As String
    Property CECredits() As Decimal
    Property CECreditDate() As Date
    Property Result() As String
    Property AttendanceFlag() As Boolean
    Property TestVersion() As String
    Property ErrorDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ProgramLinkedCode() As String
    Property ProgramId() As String
    ''' <summary>
    ''' GradeCode and CECreditTypeCode are plain Strings in this interface.
    ''' </summary>
    Property GradeCode() As String
    Property CECreditTypeCode() As String
    Property SequenceNumber() As Long
    ''' <summary>
    ''' This read-only link returns a single ITranscriptProgramCE, not a collection.
    ''' </summary>
    ReadOnly Property ProgramCEInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AdHocActivityDescription() As String
    ''' <summary>
    ''' PassFailCode is an ICode with no String counterpart, unlike ITranscriptUpload.
    ''' </summary>
    Property PassFailCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
