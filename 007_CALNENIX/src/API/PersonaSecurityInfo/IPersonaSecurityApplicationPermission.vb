' Contract for one application permission row pairing an Application, a GroupId and a
' PermissionCode, with read-only ApplicationInfo, descriptions and IsObjectStateAdded.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplicationPermission classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplicationPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ApplicationInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    ReadOnly Property ApplicationDescription() As String
    ReadOnly Property GroupName() As String
    ReadOnly Property IsObjectStateAdded() As Boolean
    Property Application() As String
    Property GroupId() As String
    Property PermissionCode() As String
  End Interface
End Namespace
