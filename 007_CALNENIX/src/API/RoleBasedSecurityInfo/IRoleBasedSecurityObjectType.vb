' Declares a type of security object with a description, String active flag and audit fields, and
' gives the objects of that type as IRoleBasedSecurityObjects.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectType classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TypeId() As String
    Property Description() As String
    Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Decimal
    ReadOnly Property Objects() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects
  End Interface
End Namespace
