' Typed collection of menu groups built on IBusinessObjectCollection. It offers typed indexing, a
' Fill overload, Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuGroups classes implement.
  ''' </summary>
  Public Interface ISecurityMenuGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows makes groups(i) return the typed menu group.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityMenuGroup
    ''' <summary>
    ''' This Fill overload takes a single Long menu group id.
    ''' </summary>
    Overloads Sub Fill(ByVal SecurityMenuGroupId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuGroup) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityMenuGroup
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityMenuGroup
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuGroup)
  End Interface
End Namespace
