' Declares one report parameter for an application, organization and unit: its default value, help
' text, whether to prompt for it, a display order and list SQL, plus read-only audit fields.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserParameter classes implement.
  ''' </summary>
  Public Interface IReportingUserParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParameterName() As String
    Property DefaultValue() As String
    Property HelpText() As String
    Property PromptFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' SetupCode is a plain String here, while IReportingUserParameterBase exposes it as an ICode.
    ''' </summary>
    Property SetupCode() As String
    ReadOnly Property ApplicationParameters() As CALNENIX.API.ReportingInfo.IReportingApplicationParameters
    ReadOnly Property ListSQL() As String
    ReadOnly Property DisplayOrder() As Integer
  End Interface
End Namespace
