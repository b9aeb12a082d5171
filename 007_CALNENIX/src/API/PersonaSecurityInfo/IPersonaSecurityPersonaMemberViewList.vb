' Declares a typed collection of IPersonaSecurityPersonaMemberView rows. It is the type that
' IPersonaSecurityPersona.MemberUserViewOnly and IPersonaSecurityUser.MemberPersonaViewOnly
' return.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityPersonaMemberViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityPersonaMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView
    ''' <summary>
    ''' All four keys are strings in this order. Swapping two of them, such as PersonaCode and
    ''' UserId, still compiles but passes the wrong values.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal PersonaCode As String, ByVal UserId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)
  End Interface
End Namespace
