' Describes one parameter of a reporting application: its caption, display order, help text and
' default value; its data-type, size, control-type and case codes; a list query; behavior flags;
' audit fields; and a web client control type.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationParameter classes implement.
  ''' </summary>
  Public Interface IReportingApplicationParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ParameterName() As String
    Property ParamCaption() As String
    Property DisplayOrder() As Integer
    Property HelpText() As String
    ''' <summary>
    ''' DefaultValue is typed String regardless of what DatatypeCode holds.
    ''' </summary>
    Property DefaultValue() As String
    ''' <summary>
    ''' Each code here comes as an ICode property followed by a separate String property whose name
    ''' adds String.
    ''' </summary>
    Property DatatypeCode() As CALNENIX.API.Core.ICode
    Property DatatypeCodeString() As String
    Property ParamSizeCode() As CALNENIX.API.Core.ICode
    Property ParamSizeCodeString() As String
    Property ParamLength() As Integer
    Property ControltypeCode() As CALNENIX.API.Core.ICode
    Property ControltypeCodeString() As String
    Property ConvertCaseCode() As CALNENIX.API.Core.ICode
    Property ConvertCaseCodeString() As String
    Property ListSql() As String
    Property AdvancedParamFlag() As Boolean
    Property SpellCheckFlag() As Boolean
    Property MultiSelectFlag() As Boolean
    Property DatafieldName() As String
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' In VB, Date here names the same System.DateTime type that sibling interfaces spell as
    ''' DateTime.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ReadOnlyFlag() As Boolean
    Property RequiredFlag() As Boolean
    Property APIPropertyName() As String
    Property WebClientControlTypeCode() As CALNENIX.API.Core.ICode
    Property WebClientControlTypeCodeString() As String
  End Interface
End Namespace
