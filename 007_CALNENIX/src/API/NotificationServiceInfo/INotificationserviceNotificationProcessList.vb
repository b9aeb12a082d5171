Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationProcessList classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationProcessList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcess
  End Interface
End Namespace
