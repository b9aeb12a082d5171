' Declares one named property of a security object, identified by namespace, object and property
' id, with a String active flag and read-only audit fields.
Namespace API.RoleBasedSecurityInfo
  ''' <summary>
  ''' The members that the RoleBasedSecurityObjectProperty classes implement.
  ''' </summary>
  Public Interface IRoleBasedSecurityObjectProperty
    Inherits CALNENIX.API.Core.IBusinessObject
    Property NamespaceId() As String
    Property ObjectId() As String
    Property ObjectPropertyId() As String
    Property ObjectPropertyName() As String
    Property ActiveFlag() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Decimal
  End Interface
End Namespace
