' Declares a typed collection of INotificationserviceNotificationProcessDetail items on top of the
' base business-object collection.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationProcessDetails classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationProcessDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows make details(i) return the typed process detail.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessDetail
    ''' <summary>
    ''' Add, AddNew and CreateNew exist here even though every property of the item is read-only
    ''' through its own interface.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessDetail
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessDetail)
  End Interface
End Namespace
