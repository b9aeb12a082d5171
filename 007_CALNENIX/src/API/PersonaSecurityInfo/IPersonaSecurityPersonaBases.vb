' Declares a typed collection of IPersonaSecurityPersonaBase records. It narrows the base
' collection's indexer and its add and remove members to that type.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaBases classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' nIndex is passed ByVal here as well, because Visual Basic treats parameters as ByVal even
    ''' without the keyword.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaBase
    Overloads Function Add(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaBase
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaBase
    Overloads Sub Remove(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaBase)
  End Interface
End Namespace
