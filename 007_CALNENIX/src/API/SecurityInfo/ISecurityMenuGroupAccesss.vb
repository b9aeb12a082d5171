' Typed collection of menu group access rows built on IBusinessObjectCollection. It offers typed
' indexing, Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuGroupAccesss classes implement.
  ''' </summary>
  Public Interface ISecurityMenuGroupAccesss
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows makes accesses(i) return the typed access row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccess
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccess) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccess
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccess
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccess)
  End Interface
End Namespace
