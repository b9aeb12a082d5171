' Typed collection of menu items built on IBusinessObjectCollection. It offers typed indexing,
' Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuItems classes implement.
  ''' </summary>
  Public Interface ISecurityMenuItems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item makes items(i) return the typed menu item.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityMenuItem
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuItem) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityMenuItem
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityMenuItem
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuItem)
  End Interface
End Namespace
