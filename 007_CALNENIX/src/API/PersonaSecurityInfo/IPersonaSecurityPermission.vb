' Declares a permission record with a settable code and description and an application type held
' both as an ICode and as a string. It also carries read-only audit stamps and the
' application-permission links that refer to it.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPermission classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPermission
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Both the ICode form and the string form of the application type can be set, so callers may
    ''' write either one.
    ''' </summary>
    Property ApplicationTypeCode() As CALNENIX.API.Core.ICode
    Property ApplicationTypeCodeString() As String
    Property PermissionDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PermissionCode() As String
    ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
    ReadOnly Property IsObjectStateAdded() As Boolean
  End Interface
End Namespace
