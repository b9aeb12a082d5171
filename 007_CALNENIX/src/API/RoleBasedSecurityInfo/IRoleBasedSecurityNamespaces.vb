' Typed collection of security namespaces with add, create and remove members but no typed indexer
' or Fill.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityNamespaces classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityNamespaces
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add takes the typed namespace and returns an Integer, so other item types cannot be passed
    ''' through this overload.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace) As Integer
    Overloads Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace
    Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace
    Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)
  End Interface
End Namespace
