' Defines one column of a view description: application, model name, column name and caption,
' display order and query flag. It also holds an operator code, default value, data type as ICode
' and String, and a length. Its audit properties and Integer ConcurrencyId are settable.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapMetaViewColumn classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapMetaViewColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ModelName() As String
    Property ColumnName() As String
    Property ColumnCaption() As String
    Property DisplayOrder() As Integer
    Property AvailableForQueryFlag() As Boolean
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Integer
    Property OperatorCode() As CALNENIX.API.Core.ICode
    Property DefaultValue() As String
    ''' <summary>
    ''' This returns the IApplicationSfMapMetaView for this column, and that view's
    ''' ApplicationSfMapMetaViewColumns property leads back to a column collection.
    ''' </summary>
    ReadOnly Property ApplicationSfMapMetaViews() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView
    Property DatatypeCode() As CALNENIX.API.Core.ICode
    Property ColumnLength() As Integer
    Property DatatypeCodeString() As String
  End Interface
End Namespace
