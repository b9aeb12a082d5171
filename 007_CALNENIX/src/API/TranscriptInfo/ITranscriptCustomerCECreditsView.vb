' Declares a row of one customer's CE credits: transcript id, customer ids, program and
' sub-program, credit year, date, type and amount. All members except the status are read-only.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerCECreditsView classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerCECreditsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property TranscriptCustomerTranscriptId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property ProgramTitle() As String
    ReadOnly Property SubProgram() As String
    ReadOnly Property CECreditYear() As String
    ReadOnly Property CECreditDate() As Date
    ReadOnly Property CECreditType() As CALNENIX.API.Core.ICode
    ReadOnly Property CECreditTypeString() As String
    ReadOnly Property CECredits() As Decimal
    ''' <summary>
    ''' TranscriptStatusCode is the only settable member and is a String, whereas
    ''' ITranscriptCustomerTranscript declares it as an ICode.
    ''' </summary>
    Property TranscriptStatusCode() As String
  End Interface
End Namespace
