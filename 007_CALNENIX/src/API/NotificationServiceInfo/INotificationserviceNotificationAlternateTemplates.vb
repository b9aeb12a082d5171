' Declares a typed collection of INotificationserviceNotificationAlternateTemplate items. The
' notification, header and footer objects each expose this collection read-only.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationAlternateTemplates classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationAlternateTemplates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows make templates(i) return the typed alternate template instead of the
    ''' base collection's Item result.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate
    ''' <summary>
    ''' Remove takes the same typed item that Add accepts.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate) As Integer
    Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate
    Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate
    Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate)
  End Interface
End Namespace
