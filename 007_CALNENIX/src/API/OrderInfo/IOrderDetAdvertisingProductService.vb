' Record contract linking one order line (Decimal line number) and its ship-to customer to a
' product category, subcategory and brand name.
' IOrderDetail.RemoveProductAndServiceFromInsertionOrder takes one of these records.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetAdvertisingProductService classes implement.
  ''' </summary>
  Public Interface IOrderDetAdvertisingProductService
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdvertisingCustomerProductServiceId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    ''' <summary>
    ''' ProductCategoryCode and ProductCategorySubcode are ICode only, without String partners.
    ''' </summary>
    Property ProductCategoryCode() As CALNENIX.API.Core.ICode
    Property ProductCategorySubcode() As CALNENIX.API.Core.ICode
    Property ProductBrandName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
