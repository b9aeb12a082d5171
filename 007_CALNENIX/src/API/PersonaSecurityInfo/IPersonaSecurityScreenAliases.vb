' Declares a typed collection of IPersonaSecurityScreenAlias rules. It narrows the base indexer
' and the add, create and remove members to that type.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityScreenAliases classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityScreenAliases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityScreenAlias
    ''' <summary>
    ''' Returns Int32, the same type as the Integer used by sibling collections, since Integer is
    ''' the Visual Basic keyword for Int32.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityScreenAlias) As Int32
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityScreenAlias
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityScreenAlias
    Overloads Sub Remove(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityScreenAlias)
  End Interface
End Namespace
