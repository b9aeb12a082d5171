' Typed collection contract for notification test recipients. It narrows the general
' business-object collection so that indexing, adding and removing work with
' INotificationserviceNotificationTestRecipient values instead of the base element type.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationTestRecipients classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationTestRecipients
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes recipients(i) shorthand for Item(i). Shadows hides any Item of the same name
    ''' inherited from IBusinessObjectCollection, so indexing through this interface returns the
    ''' typed recipient.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)
  End Interface
End Namespace
