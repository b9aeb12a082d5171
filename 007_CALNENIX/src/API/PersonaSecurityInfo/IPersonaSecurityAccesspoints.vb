' Typed collection contract for IPersonaSecurityAccesspoint records, with typed members for
' adding, creating and removing items.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityAccesspoints classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityAccesspoints
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item, giving a typed indexer.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
  End Interface
End Namespace
