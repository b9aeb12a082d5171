' Declares a service queue business object with a name, description and active flag. It is scoped
' by organization and unit codes and exposes a read-only collection of notifications.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationQueue classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationQueue
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property ServiceQueueName() As String
    Property ServiceQueueDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The notification contract refers back to a queue through its ServiceQueue code.
    ''' </summary>
    ReadOnly Property Notifications() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications
  End Interface
End Namespace
