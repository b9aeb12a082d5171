' Declares a typed list of IPersonaSecurityUserByUserView items over IBusinessObjectCollection.
' The Shadows Item and the Overloads Add, AddNew, CreateNew and Remove let callers index and edit
' the list with that element type directly, even though each element is itself read-only.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserByUserViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserByUserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserByUserView
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserByUserView) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserByUserView
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserByUserView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserByUserView)
  End Interface
End Namespace
