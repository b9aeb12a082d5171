Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationBoSecurityView classes implement.
  ''' </summary>
  Public Interface IReportingApplicationBoSecurityView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Application() As String
    ReadOnly Property ProgramName() As String
    ReadOnly Property SubmitTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SubmitTypeCodeString() As String
  End Interface
End Namespace
