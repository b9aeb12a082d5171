' Row contract for one notification's workflow metadata, tying a NotificationId to a database
' column name, an API property name and an Integer SortOrder.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationWorkflowMetadata classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationWorkflowMetadata
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WorkflowMetadataId() As Long
    Property NotificationId() As Long
    Property DatabaseColumnName() As String
    Property ApiPropertyName() As String
    Property SortOrder() As Integer
    ''' <summary>
    ''' The four audit members and ConcurrencyId are read-only here, so code holding this interface
    ''' can read them but not assign them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
