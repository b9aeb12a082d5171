Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationWorkflowMetadatas classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationWorkflowMetadatas
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
