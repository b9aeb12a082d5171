' Declares the contract for one line of an asynchronous order. It has settable fields for the
' product, amount, fundraising coding, pledge and recurring-gift terms, and processing outcome,
' plus read-only audit fields and read-only links to related objects. Because it inherits
' IBusinessObject, every implementer also carries that base contract's members. Several coded
' values appear twice, once as an ICode and once as a String property with the same stem, so
' callers can work with either form.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAsync classes implement.
  ''' </summary>
  Public Interface IOrderDetailAsync
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OnsiteOrderLineNumber() As Decimal
    Property OrderMasterAsyncId() As Long
    Property LoadNumber() As Decimal
    Property MappedApproachFlag() As Boolean
    Property ProductMapId() As Long
    Property ProductId() As Long
    Property Description() As String
    Property Amount() As Decimal
    Property BidNumber() As String
    Property ItemId() As Long
    Property SubItemId() As Long
    Property LineStatusCode() As CALNENIX.API.Core.ICode
    Property LineStatusCodeString() As String
    Property ReceivedAtSiteFlag() As Boolean
    Property Comments() As String
    Property Campaign() As String
    Property Fund() As String
    Property Appeal() As String
    Property FundEventTeamId() As Long
    Property WalkerMasterCustomerId() As String
    Property WalkerSubCustomerId() As Integer
    Property FundRaisingEventId() As Long
    Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' The audit fields and ConcurrencyId have only getters here, so code that holds this interface
    ''' can read them but cannot assign them.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property AnonymousFlag() As Boolean
    Property ListDonorAs() As String
    Property ListCode() As String
    Property KeyCode() As String
    Property MarketCode() As String
    Property SolicitorMastCust() As String
    Property SolicitorSubCust() As Integer
    Property ExistingPledgePaymentFlag() As Boolean
    Property TotalPledgeAmount() As Decimal
    Property PledgePaymentFrequencyCode() As CALNENIX.API.Core.ICode
    Property PledgePaymentFrequencyCodeString() As String
    Property PledgePeriod() As Decimal
    Property PledgeStartDate() As DateTime
    Property PledgeEndDate() As DateTime
    ''' <summary>
    ''' These related objects are read-only, so through this interface a caller can navigate to them
    ''' but cannot replace them.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property CampaignDescription() As String
    ReadOnly Property FundDescription() As String
    ReadOnly Property AppealDescription() As String
    ReadOnly Property OrderMasterAsync() As CALNENIX.API.OrderInfo.IOrderMasterAsync
    ReadOnly Property Solicitor() As CALNENIX.API.CustomerInfo.ICustomer
    Property OrderNumber() As String
    ''' <summary>
    ''' Line numbers here are Decimal, while some sibling interfaces in this namespace type
    ''' OrderLineNumber as Integer, so values passed between them need conversion.
    ''' </summary>
    Property OrderLineNumber() As Decimal
    Property OrderFailedReason() As String
    Property ProcessingComments() As String
    Property TRSJobId() As Long
    Property ProcessedToProductionFlag() As Boolean
    Property ProcessedToProductionDate() As DateTime
    Property ProcessingStatusCode() As CALNENIX.API.Core.ICode
    Property ProcessingStatusCodeString() As String
    ''' <summary>
    ''' ProcessingStatusList is typed as the concrete CodeList, not an interface like the ICode used
    ''' for ProcessingStatusCode.
    ''' </summary>
    ReadOnly Property ProcessingStatusList() As CALNENIX.API.Core.CodeList
    Property RecurringGiftFlag() As Boolean
    Property NextRecurringGiftDate() As DateTime
    Property GiftFrequencyCode() As CALNENIX.API.Core.ICode
    Property GiftFrequencyCodeString() As String
    Property RecurringGiftStatusCode() As CALNENIX.API.Core.ICode
    Property RecurringGiftStatusCodeString() As String
  End Interface
End Namespace
