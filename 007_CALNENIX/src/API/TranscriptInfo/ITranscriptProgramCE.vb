' Declares a continuing-education credit rule for a program: the credit type, the credits allowed
' as a decimal and the credit method, plus a read-only link back to the program.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramCE classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramCE
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Here ProgramId is an ICode, while ITranscriptProgramExam and ITranscriptUploadASCII declare
    ''' ProgramId as a String.
    ''' </summary>
    Property ProgramId() As CALNENIX.API.Core.ICode
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECreditsAllowed() As decimal
    ''' <summary>
    ''' CreditMethodCode has no String counterpart, unlike CECreditTypeCode.
    ''' </summary>
    Property CreditMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As long
    ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Property CECreditTypeCodeString() As String
  End Interface
End Namespace
