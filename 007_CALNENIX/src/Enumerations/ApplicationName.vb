Namespace Enumerations
  ''' <summary>
  ''' Client application; the name is matched to APP_Application.application_name.
  ''' </summary>
  Public Enum ApplicationName
    CRM
    DesktopClient
  End Enum
End Namespace
