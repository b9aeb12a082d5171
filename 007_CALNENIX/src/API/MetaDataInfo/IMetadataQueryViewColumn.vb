' One column of a query view. It covers caption and display rules, the data type, control type,
' operator and case-conversion codes, display and query order, list SQL and a default value. It
' also holds a search link and the saved-query details.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataQueryViewColumn classes implement.
  ''' </summary>
  Public Interface IMetadataQueryViewColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ViewName() As String
    Property ColumnName() As String
    Property ColumnCaption() As String
    Property DisplayRequiredFlag() As Boolean
    ''' <summary>
    ''' Each of the four codes appears in two forms: an ICode object and a matching CodeString
    ''' property that holds the code as text.
    ''' </summary>
    Property DatatypeCode() As CALNENIX.API.Core.ICode
    Property DatatypeCodeString() As String
    Property ControltypeCode() As CALNENIX.API.Core.ICode
    Property ControltypeCodeString() As String
    Property ColumnSize() As Integer
    Property OperatorCode() As CALNENIX.API.Core.ICode
    Property OperatorCodeString() As String
    Property ConvertCaseCode() As CALNENIX.API.Core.ICode
    Property ConvertCaseCodeString() As String
    Property DisplayOrder() As Integer
    Property QueryOrder() As Integer
    Property ListSql() As String
    Property DefaultValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' SearchViewName and SearchViewColumn are plain strings; no typed reference to another view is
    ''' declared.
    ''' </summary>
    Property SearchViewName() As String
    Property SearchViewColumn() As String
    ''' <summary>
    ''' This returns the same collection type as IMetadataSavedQuery.Details.
    ''' </summary>
    ReadOnly Property SavedQueryDetails() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails
  End Interface
End Namespace
