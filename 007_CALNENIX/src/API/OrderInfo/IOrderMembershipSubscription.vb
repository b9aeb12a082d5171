' Declares one subscription under a membership order line for a customer. It covers sub-product,
' rate structure and code, address, quantity, ship-via, opt-out, print/digital transfer and
' digital email settings. Most members are read-write; the audit fields and the customer, product,
' product name, address detail and associate lookups are read-only. The Boolean functions
' TransferToAlternateEdition and AlternateProductExists are the only operations.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipSubscription classes implement.
  ''' </summary>
  Public Interface IOrderMembershipSubscription
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property SubProductId() As Int64
    ''' <summary>
    ''' Rate structure, rate code, address type, ship-via and transfer code each have an ICode
    ''' property and a matching String property at the end.
    ''' </summary>
    Property SubRateStructure() As CALNENIX.API.Core.ICode
    Property SubRateCode() As CALNENIX.API.Core.ICode
    Property CustomerAddressId() As Int64
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property OrderQuantity() As Int64
    Property BackIssuesFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SubscriptionProductName() As String
    ReadOnly Property CustomerAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property OptedOut() As Boolean
    Property OptedOutDate() As DateTime
    Property Comments() As String
    Property TransferPrintDigitalDate() As DateTime
    Property TransferFromToProductId() As Int64
    Property EmailNotificationForDigitalSubscriptionFlag() As Boolean
    Property TransferPrintDigitalCode() As CALNENIX.API.Core.ICode
    Property IsMarkedForDelete() As Boolean
    Property DigitalSubscriptionEmailAddress() As String
    Property RefreshDigitalEmailAddress() As Boolean
    ReadOnly Property MembershipAssociateInfo() As CALNENIX.API.OrderInfo.IOrderMembershipAssociate
    Function TransferToAlternateEdition() As Boolean
    Function AlternateProductExists() As Boolean
    ''' <summary>
    ''' The square brackets make these escaped identifiers, though the names are ordinary and would
    ''' not need escaping.
    ''' </summary>
    Property [AddressTypeCodeString]() As System.String
    Property [ShipViaCodeString]() As System.String
    Property [SubRateCodeString]() As System.String
    Property [SubRateStructureString]() As System.String
    Property [TransferPrintDigitalCodeString]() As System.String
  End Interface
End Namespace
