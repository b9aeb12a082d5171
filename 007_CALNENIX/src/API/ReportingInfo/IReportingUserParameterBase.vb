' Declares a parameter record with application, setup code and parameter name, plus default value,
' help text and prompt flag; the audit fields and ConcurrencyId are read-only through this
' interface.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserParameterBase classes implement.
  ''' </summary>
  Public Interface IReportingUserParameterBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property SetupCode() As CALNENIX.API.Core.ICode
    Property ParameterName() As String
    Property DefaultValue() As String
    Property HelpText() As String
    Property PromptFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
