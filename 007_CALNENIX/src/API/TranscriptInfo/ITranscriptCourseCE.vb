' Declares a course CE record that pairs a CourseCode and a CECreditTypeCode with a Decimal
' CECredits amount, within an organization and organization unit.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourseCE classes implement.
  ''' </summary>
  Public Interface ITranscriptCourseCE
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' CourseCode is an ICode here, while ITranscriptCourse.CourseCode and
    ''' ITranscriptCustomerTranscript.CourseCode are plain Strings.
    ''' </summary>
    Property CourseCode() As CALNENIX.API.Core.ICode
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECredits() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CECreditTypeCodeString As String
  End Interface
End Namespace
