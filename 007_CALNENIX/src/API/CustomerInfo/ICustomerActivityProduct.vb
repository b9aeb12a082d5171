' Declares one link between a customer activity and a product, both by Long id. It adds read-only
' audit fields, an IProduct in ProductInfo and a ProductName String.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityProduct classes implement.
  ''' </summary>
  Public Interface ICustomerActivityProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerActivityId() As Long
    Property ProductId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ProductName() As String
  End Interface
End Namespace
