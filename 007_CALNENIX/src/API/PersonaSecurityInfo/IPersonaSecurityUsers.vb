' Declares a typed collection of IPersonaSecurityUser objects that can be filled by a String user
' id and indexed, added to and removed from with that element type directly. ClearValidationIssues
' takes no arguments and returns nothing.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUsers classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUsers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    Overloads Sub Fill(UserId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
    Sub ClearValidationIssues()
  End Interface
End Namespace
