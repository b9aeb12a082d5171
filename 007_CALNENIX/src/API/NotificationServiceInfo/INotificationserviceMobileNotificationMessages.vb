Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceMobileNotificationMessages classes implement.
  ''' </summary>
  Public Interface INotificationserviceMobileNotificationMessages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
