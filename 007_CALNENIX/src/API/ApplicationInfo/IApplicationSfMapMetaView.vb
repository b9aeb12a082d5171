' Defines a view description carrying application, model name, description and a query flag. Its
' columns come through ApplicationSfMapMetaViewColumns.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapMetaView classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapMetaView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ModelName() As String
    Property Description() As String
    Property AvailableForQueryFlag() As Boolean
    ''' <summary>
    ''' Unlike most interfaces in this namespace, the audit properties and the Integer ConcurrencyId
    ''' have setters here.
    ''' </summary>
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Integer
    ReadOnly Property ApplicationSfMapMetaViewColumns() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns
  End Interface
End Namespace
