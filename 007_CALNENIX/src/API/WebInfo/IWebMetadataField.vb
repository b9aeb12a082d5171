' Metadata for one field of a web metadata table: table id, column name, control and data type
' codes, required and maximum-length rules with their messages, a validation script and list SQL
' held as strings. Each type code appears both as an ICode and as a String. Every member except
' the audit fields and ConcurrencyId is writable.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMetadataField classes implement.
  ''' </summary>
  Public Interface IWebMetadataField
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebMetadataTableId() As Long
    Property WebMetadataObjectName() As String
    Property ControlTypeCode() As CALNENIX.API.Core.ICode
    Property ControlTypeCodeString() As String
    Property ColumnName() As String
    Property RequiredFlag() As Boolean
    Property MaxLength() As Long
    Property ValidationScript() As String
    Property ValidationMessage() As String
    Property DatatypeCode() As CALNENIX.API.Core.ICode
    Property DatatypeCodeString() As String
    Property RequiredFieldMessage() As String
    Property ListSql() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property WidgetId() As Long
  End Interface
End Namespace
