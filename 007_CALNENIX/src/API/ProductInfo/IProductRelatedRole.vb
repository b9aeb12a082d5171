' Declares one role attached to a product: a role code with a description, plus audit fields that
' are read-only through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedRole classes implement.
  ''' </summary>
  Public Interface IProductRelatedRole
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property RoleCode() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
