' Typed collection contract for IPersonaSecurityAccesspointPermission rows, layered on the base
' business object collection with typed Add, AddNew, CreateNew and Remove members.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityAccesspointPermissions classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityAccesspointPermissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission)
    ''' <summary>
    ''' Shadows hides the base Item, so indexing through this interface yields the typed permission
    ''' row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission
  End Interface
End Namespace
