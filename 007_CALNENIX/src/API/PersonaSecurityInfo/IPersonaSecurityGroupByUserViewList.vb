' Declares a typed collection contract for group-by-user rows. It narrows the base
' IBusinessObjectCollection members to IPersonaSecurityGroupByUserView.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityGroupByUserViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityGroupByUserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item instead of overriding it. A caller that holds only the base
    ''' collection type still gets the base indexer's return type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView
    Overloads Function Add(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView
    Overloads Sub Remove(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView)
  End Interface
End Namespace
