' Describes one file of a reporting application, carrying Application and FileSeq, file-type and
' print-style codes, read-only audit fields and a link back to its IReportingApplication.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationFile classes implement.
  ''' </summary>
  Public Interface IReportingApplicationFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property FileSeq() As Integer
    Property FileName() As String
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    Property PrintStyleCode() As CALNENIX.API.Core.ICode
    Property PrintStyleCodeString() As String
    ''' <summary>
    ''' The audit fields and ConcurrencyId are ReadOnly, so callers cannot set them through this
    ''' interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ApplicationInfo() As CALNENIX.API.ReportingInfo.IReportingApplication
  End Interface
End Namespace
