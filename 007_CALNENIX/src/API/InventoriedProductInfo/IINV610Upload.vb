' Declares one uploaded INV610 row. It holds order number and line, parent product and product
' codes, quantity, ship date, tracking number, ship-to customer and ship-via, plus a record status
' code and error text. Read-only lookups give the order line, both products and the customer.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610Upload classes implement.
  ''' </summary>
  Public Interface IINV610Upload
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal here but Integer on IInventoryTransaction, so copying a value
    ''' from this one to that one is a narrowing conversion.
    ''' </summary>
    Property OrderLineNumber() As Decimal
    Property ParentProduct() As String
    Property ProductCode() As String
    Property OrderQuantity() As Long
    Property ShipDate() As Date
    Property TrackingNumber() As String
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property RecordStatusCode() As CALNENIX.API.Core.ICode
    Property ErrorText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property ParentProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property ShipViaCode() As String
  End Interface
End Namespace
