' Read-only contract for one advertising order line's receivables detail. Every member is
' ReadOnly, so a caller can inspect invoice, pricing, agency, issue and balance values but cannot
' change them through this interface. ProductInfo and AdvertisingAgencyCustomerInfo hand back
' related product and customer objects instead of raw ids.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAdvertisingARDetailView classes implement.
  ''' </summary>
  Public Interface IOrderAdvertisingARDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property AdvertisingContractId() As Long
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal here, while IOrderDetail and IOrderBalanceView type it as
    ''' Integer, so matching lines across those interfaces needs a conversion.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property DueDate() As Date
    ReadOnly Property PayPriority() As Decimal
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property Description() As String
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property BaseUnitPrice() As Decimal
    ReadOnly Property AgencyUnitDiscount() As Decimal
    ReadOnly Property BaseUnitDiscount() As Decimal
    ReadOnly Property BaseCouponAmount() As Decimal
    ReadOnly Property BaseAdjustment() As Decimal
    ReadOnly Property BaseTotalAmount() As Decimal
    ''' <summary>
    ''' The agency is identified by a String master id plus an Integer sub id, the same two-part
    ''' shape the customer keys take in the other interfaces here.
    ''' </summary>
    ReadOnly Property AdvertisingAgencyMasterCustomerId() As String
    ReadOnly Property AdvertisingAgencySubCustomerId() As Integer
    ReadOnly Property IssueDate() As Date
    ReadOnly Property IssueDescription() As String
    ReadOnly Property AdDate() As Date
    ''' <summary>
    ''' TaxShipCancelFee, UninvoicedBaseBalance and InvoicedBaseBalance are typed String, unlike the
    ''' Decimal amounts around them, so arithmetic on them needs a parse first.
    ''' </summary>
    ReadOnly Property TaxShipCancelFee() As String
    ReadOnly Property BasePaidAmount() As Decimal
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property UninvoicedBaseBalance() As String
    ReadOnly Property InvoicedBaseBalance() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property AdvertisingAgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
