' Declares a business object that places one table, by TableName, at a TableOrder position under a
' notification. It adds attachment and recursion flags and two methods that move that position.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationDetail classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property NotificationId() As Long
    Property NotificationDetailId() As Long
    Property TableName() As String
    Property TableOrder() As Integer
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property AttachmentTableFlag() As Boolean
    Property PreventRecursion() As Boolean
    ''' <summary>
    ''' Calling with no argument passes -1 as NewTableOrderNumber, so an implementation must tell -1
    ''' apart from an explicit target order.
    ''' </summary>
    Sub MoveTableOrderDown(Optional ByVal NewTableOrderNumber As Integer = - 1)
    Sub MoveTableOrderUp(Optional ByVal NewTableOrderNumber As Integer = - 1)
  End Interface
End Namespace
