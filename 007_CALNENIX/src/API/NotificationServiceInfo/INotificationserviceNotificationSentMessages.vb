' Declares a typed collection of INotificationserviceNotificationSentMessage items, which the
' notification exposes read-only as SentMessages.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationSentMessages classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationSentMessages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so messages(i) returns the typed sent message, and its
    ''' Details and NotificationInfo need no cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
  End Interface
End Namespace
