' Declares a fully read-only business object for one send attempt. It links notification, process
' and detail ids to a unique id and an email address, with a status code and status message.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationProcessDetail classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationProcessDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Every property is ReadOnly, so no field can be set through this interface.
    ''' </summary>
    ReadOnly Property NotificationId() As Long
    ReadOnly Property NotificationProcessId() As Long
    ReadOnly Property NotificationProcessDetailId() As Long
    ReadOnly Property Uniqueid() As String
    ReadOnly Property EmailAddress() As String
    ReadOnly Property SendStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SendStatusMessage() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
