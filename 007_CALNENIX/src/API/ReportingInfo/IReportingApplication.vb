Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplication classes implement.
  ''' </summary>
  Public Interface IReportingApplication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationTypeCode() As CALNENIX.API.Core.ICode
    Property ApplicationTypeCodeString() As String
    Property ProgramName() As String
    Property SubmitTypeCode() As CALNENIX.API.Core.ICode
    Property SubmitTypeCodeString() As String
    ReadOnly Property ApplicationFiles() As CALNENIX.API.ReportingInfo.IReportingApplicationFiles
    ReadOnly Property ApplicationParameters() As CALNENIX.API.ReportingInfo.IReportingApplicationParameters
    ReadOnly Property RunDates() As CALNENIX.API.ReportingInfo.IReportingRunDates
    ReadOnly Property UserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList
    ReadOnly Property PublicUserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList
    ReadOnly Property UserSetupBases() As CALNENIX.API.ReportingInfo.IReportingUserSetupBases
    Function RefreshReportParameters() As String
    Function IsTRSJobsExistsForUserSetup(ByVal Application As String, ByVal Setup_Code As String) As Boolean
    Function IsTRSProcessRunning(ByVal Application As String, ByVal Setup_Code As String) As Boolean
    Function DeleteUserSetUpRecords(Application As String, Setup_Code As String) As String
    Property AllowConcurrentRunsFlag() As Boolean
  End Interface
End Namespace
