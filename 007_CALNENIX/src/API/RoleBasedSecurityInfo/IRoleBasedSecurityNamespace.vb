' Declares a security namespace with id, name, description and String active flag, read-only audit
' fields, and the objects it contains as IRoleBasedSecurityObjects.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityNamespace classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityNamespace
    Inherits CALNENIX.API.Core.IBusinessObject
    Property NamespaceId() As String
    Property NamespaceName() As String
    Property NamespaceDescription() As String
    Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Decimal
    ''' <summary>
    ''' IRoleBasedSecurityObjects adds no members to IBusinessObjectCollection, so no typed Item or
    ''' Add is available.
    ''' </summary>
    ReadOnly Property Objects() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects
  End Interface
End Namespace
