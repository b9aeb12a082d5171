Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationHeaders classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationHeaders
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
