' Describes one output file of a reporting job, carrying ReportingJobId and FileSeq, file type,
' print style, printer, print and delete flags, a copy count and add audit fields.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobFile classes implement.
  ''' </summary>
  Public Interface IReportingJobFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FileSeq() As Integer
    Property ReportingJobId() As Long
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    Property FileName() As String
    Property PrinterName() As String
    Property PrintStyleCode() As CALNENIX.API.Core.ICode
    Property PrintStyleCodeString() As String
    Property PrintFlag() As Boolean
    Property Copies() As Integer
    Property DeleteFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ''' <summary>
    ''' BOJobId is an Integer, while ReportingJobId is a Long.
    ''' </summary>
    Property BOJobId() As Integer
  End Interface
End Namespace
