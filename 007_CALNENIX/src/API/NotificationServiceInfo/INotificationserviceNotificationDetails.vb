' Declares a typed collection of INotificationserviceNotificationDetail items, which the
' notification exposes read-only as Details.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationDetails classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so details(i) returns the typed detail, and its
    ''' MoveTableOrderUp and MoveTableOrderDown can be called without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)
  End Interface
End Namespace
