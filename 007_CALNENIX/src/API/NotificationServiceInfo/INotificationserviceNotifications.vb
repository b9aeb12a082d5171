Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotifications classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotifications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification
  End Interface
End Namespace
