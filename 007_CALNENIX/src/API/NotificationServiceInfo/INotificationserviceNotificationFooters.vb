' Declares a typed collection of footers, with a Fill that takes an Int64 footer id.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationFooters classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationFooters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows let footers(i) return the typed footer directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter
    ''' <summary>
    ''' Int64 here matches the FooterId type on the item, so a footer's id can be passed straight
    ''' in.
    ''' </summary>
    Overloads Sub Fill(ByVal FooterId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationFooter)
  End Interface
End Namespace
