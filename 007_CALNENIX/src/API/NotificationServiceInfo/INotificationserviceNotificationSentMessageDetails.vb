' Declares a collection of sent message detail items with typed Add, AddNew, CreateNew and Remove,
' but no typed default Item.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationSentMessageDetails classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationSentMessageDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' With no Shadows Item here, indexing through this interface uses whatever Item the base
    ''' collection declares.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetail
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetail)
  End Interface
End Namespace
