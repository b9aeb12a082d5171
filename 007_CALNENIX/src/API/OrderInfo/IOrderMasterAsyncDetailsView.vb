' Declares a view of one detail row within a batch. It holds bill, ship and payor customer keys,
' order and production status, receipt and payment references, product, amount, marketing codes
' and fund-raising links. Most members are read-only; a few near the end, such as order number,
' product code and the recurring gift settings, also have setters.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsyncDetailsView classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsyncDetailsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderMasterAsyncId() As Long
    ReadOnly Property Batch() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' Each customer is keyed by a String master id plus an Integer sub id, and the same pairing
    ''' repeats for the ship and payor customers.
    ''' </summary>
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ProcessedToProductionFlag() As Boolean
    ReadOnly Property ProcessedToProductionDate() As Date
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CheckReference() As String
    ReadOnly Property CCTransactionId() As String
    ReadOnly Property PayorMasterCustomerId() As String
    ReadOnly Property PayorSubCustomerId() As Integer
    ReadOnly Property ProcessingStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductId() As Long
    ReadOnly Property Description() As String
    ReadOnly Property Amount() As Decimal
    ReadOnly Property ReceivedAtSiteFlag() As Boolean
    ReadOnly Property Comments() As String
    ReadOnly Property MarketCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ListCode() As CALNENIX.API.Core.ICode
    ReadOnly Property KeyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Campaign() As String
    ReadOnly Property Fund() As String
    ReadOnly Property Appeal() As String
    ReadOnly Property FundRaisingEventId() As Long
    ReadOnly Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' These three return ICustomers collections rather than a single ICustomer.
    ''' </summary>
    ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property BillCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property PayorInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ''' <summary>
    ''' BillCustomerName and every member from ProductCode onward have setters; all the others are
    ''' read-only.
    ''' </summary>
    Property BillCustomerName() As String
    ReadOnly Property OnsiteOrderLineNo() As Integer
    Property ProductCode() As String
    Property OrderNumber() As String
    Property OrderRejectReason() As String
    Property RecurringGiftFlag() As Boolean
    Property NextRecurringGiftDate() As Date
    Property RecurringGiftStatusCode() As CALNENIX.API.Core.ICode
    Property GiftFrequencyCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
