' Declares a typed collection of IPersonaSecurityPersonaMenu entries, which a persona's
' AllPersonaMenus and MemberMenus return. It uses Int32 and Int64 where its siblings use Integer
' and Long.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMenus classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMenus
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
    ''' <summary>
    ''' Keys come in the order persona code, organization, unit, then menu id.
    ''' IPersonaSecurityPersona.FillPersonaMenu instead takes organization, unit, then persona code.
    ''' </summary>
    Overloads Sub Fill(ByVal PersonaCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MenuId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu) As Int32
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu)
  End Interface
End Namespace
