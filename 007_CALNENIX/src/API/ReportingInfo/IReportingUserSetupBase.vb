' Declares the base record of a report setup with application and setup code, printer, priority,
' queue, parent links and flags. FileBases and ParameterBases give the setup's files and
' parameters as typed collections whose Fill methods take the same Application and SetupCode as
' their first two arguments.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserSetupBase classes implement.
  ''' </summary>
  Public Interface IReportingUserSetupBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property SetupCode() As CALNENIX.API.Core.ICode
    Property SetupCodeString() As String
    ''' <summary>
    ''' PrinterName and ParentApplication are plain Strings here, whereas IReportingUserSetup
    ''' exposes them as ICode with separate String twins.
    ''' </summary>
    Property PrinterName() As String
    Property Description() As String
    Property HelpText() As String
    Property JobPriority() As Integer
    Property JobQueue() As CALNENIX.API.Core.ICode
    Property JobQueueString() As String
    Property ParentApplication() As String
    Property ParentSetupCode() As CALNENIX.API.Core.ICode
    Property ParentSetupCodeString() As String
    Property LinkActiveFlag() As Boolean
    Property PublicFlag() As Boolean
    Property PurgeJobFlag() As Boolean
    Property DefaultFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FileBases() As CALNENIX.API.ReportingInfo.IReportingUserFileBases
    ReadOnly Property ParameterBases() As CALNENIX.API.ReportingInfo.IReportingUserParameterBases
  End Interface
End Namespace
