' Declares a queue collection that adds only typed AddNew and CreateNew, with no typed Item, Add
' or Remove of its own.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationQueues classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationQueues
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationQueue
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationQueue
  End Interface
End Namespace
