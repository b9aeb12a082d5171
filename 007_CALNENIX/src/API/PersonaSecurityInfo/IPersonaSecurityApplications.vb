' Typed collection contract for IPersonaSecurityApplication records, with a shadowing indexer and
' typed Add and AddNew members.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplications classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 is the same type as the Integer used by the other collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication) As Int32
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
  End Interface
End Namespace
