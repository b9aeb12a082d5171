' Order record exposed as IOrderMasterAsync. It carries organization, bill-to, ship-to and payor
' customers, payment references, processing status and production flags, with its lines in an
' IOrderDetailAsyncs collection. Unlike IOrderMaster, it declares only properties and no methods.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsync classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsync
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderMasterAsyncId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property BillMasterCustomerId() As String
    ''' <summary>
    ''' Int32 is the same type as Integer, so these sub ids match IOrderMaster's Integer sub ids.
    ''' </summary>
    Property BillSubCustomerId() As Int32
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Int32
    Property OrderDate() As Date
    Property ProcessedToProductionFlag() As Boolean
    Property ProcessedToProductionDate() As Date
    Property Batch() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    Property CheckReference() As String
    Property CCTransactionId() As String
    Property PayorMasterCustomerId() As String
    Property PayorSubCustomerId() As Int32
    Property ProcessingStatusCode() As CALNENIX.API.Core.ICode
    Property ProcessingStatusCodeString() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.OrderInfo.IOrderDetailAsyncs
    ''' <summary>
    ''' Bill-to, ship-to and payor customers are exposed read-only as ICustomer objects, alongside
    ''' their settable id pairs.
    ''' </summary>
    ReadOnly Property BillCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PayorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property OrderNumber() As String
    Property OrderRejectReason() As String
    ReadOnly Property CreditCardReqAnswer() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswer
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ''' <summary>
    ''' CurrencyCode is a plain String here, whereas IOrderMaster exposes it as an ICode with a
    ''' String twin.
    ''' </summary>
    Property CurrencyCode() As String
    ''' <summary>
    ''' ReceiptNumber is a Decimal, not a String.
    ''' </summary>
    Property ReceiptNumber() As Decimal
  End Interface
End Namespace
