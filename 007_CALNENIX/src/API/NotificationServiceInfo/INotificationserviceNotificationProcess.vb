Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationProcess classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationProcess
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
