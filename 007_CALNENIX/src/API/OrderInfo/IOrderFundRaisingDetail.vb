' Contract for the fund-raising detail of one order line. It covers gift plan type, stock gifts,
' pledge schedules, soft credit, restrictions, tributes and their acknowledgement addressee,
' matching gifts, recurring gifts, and event or auction links. Customers appear both as master and
' sub id pairs and as read-only ICustomer objects. Related order lines appear as an order number
' plus Integer line number alongside read-only IOrderDetail objects.
' GetTributeDonationContactAcknowledgementLetter is the only method; every other member is a
' property.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFundRaisingDetail classes implement.
  ''' </summary>
  Public Interface IOrderFundRaisingDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property PlanTypeCode() As CALNENIX.API.Core.ICode
    Property ListDonorAs() As String
    Property SpecialDebitAccount() As String
    Property SpecialCreditAccount() As String
    Property StockDescription() As String
    ''' <summary>
    ''' StockShares is a Long, so it cannot hold fractional share counts; EstimatedValue,
    ''' ValueOnSaleDate and SaleDate carry the valuation.
    ''' </summary>
    Property StockShares() As Long
    Property EstimatedValue() As Decimal
    Property BrokerageFirm() As String
    Property BrokerageContactName() As String
    Property BrokerageContactPhone() As String
    ''' <summary>
    ''' The pledge members (frequency code, PledgePeriods, start and end dates, InstallmentAmount)
    ''' are each settable on their own. Nothing in the interface ties the period count or
    ''' installment amount to the dates.
    ''' </summary>
    Property PledgePaymentFrequencyCode() As CALNENIX.API.Core.ICode
    Property PledgePeriods() As Integer
    Property PledgeStartDate() As Date
    Property PledgeEndDate() As Date
    Property InstallmentAmount() As Decimal
    ''' <summary>
    ''' Soft credit is given as a master and sub customer pair, with SoftCreditCustomer exposing the
    ''' customer object read-only.
    ''' </summary>
    Property SoftCreditMasterCustomer() As String
    Property SoftCreditSubCustomer() As Integer
    Property RestrictedGiftFlag() As Boolean
    Property RestrictionPurpose() As String
    Property RestrictionExpirationDate() As Date
    Property CreateTransactionFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property RecognizedFlag() As Boolean
    Property StockSymbol() As String
    Property TributeTypeCode() As CALNENIX.API.Core.ICode
    Property InTributeToDescription() As String
    Property InTributeToMasterCustomer() As String
    Property InTributeToSubCustomer() As Integer
    ''' <summary>
    ''' Two order-line references appear here: MatchingGiftOrderNumber with its line number, and
    ''' GiftBeingMatchedOrderNumber with its line number. Each has a read-only IOrderDetail
    ''' counterpart, MatchingGiftOrderInfo and GiftBeingMatchedOrderInfo.
    ''' </summary>
    Property MatchingGiftOrderNumber() As String
    Property MatchingGiftOrderLineNumber() As Integer
    Property GiftBeingMatchedOrderNumber() As String
    Property GiftBeingMatchedOrderLineNumber() As Integer
    Property CustomerFundRaisingMatchingGiftPlanID() As Long
    Property RestrictedDonationRecognitionDate() As Date
    ReadOnly Property SoftCreditCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property InTributeToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property GiveTributeCustomerCreditFlag() As Boolean
    Property AnonymousFlag() As Boolean
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    Property FndEventRegistrantID() As Long
    Property FndEventDetailID() As Long
    Property FndProspectMovesPlanID() As String
    Property FundRaisingAuctionItemId() As Long
    Property FundRaisingEventTeamID() As Long
    ReadOnly Property FundRaisingAuctionItemInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem
    Property FundRaisingEventMasterId() As Long
    Property FundRaisingEventProductId() As Long
    ''' <summary>
    ''' The recurring-gift flag, next date, frequency code and status code are all settable and
    ''' independent of each other at the interface level.
    ''' </summary>
    Property RecurringGiftFlag() As Boolean
    Property NextRecurringGiftDate() As Date
    Property GiftFrequencyCode() As CALNENIX.API.Core.ICode
    Property RecurringGiftStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MatchingGiftOrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property GiftBeingMatchedOrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    Property InTributeToLabelName() As String
    ''' <summary>
    ''' MatchedGiftOrders returns a collection of fund-raising details, so one detail can reference
    ''' further details of the same kind.
    ''' </summary>
    ReadOnly Property MatchedGiftOrders() As CALNENIX.API.OrderInfo.IOrderFundRaisingDetails
    ReadOnly Property MatchedDonationAmount() As Decimal
    ReadOnly Property FormattedOrderOrderLineNumber() As String
    ReadOnly Property MatchingGiftDonorName() As String
    ReadOnly Property MatchingGiftTotalAmount() As Decimal
    ReadOnly Property OrderMaster() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property PlanDetails() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan
    Property ValueOnSaleDate() As Decimal
    Property SaleDate() As Date
    ''' <summary>
    ''' The tribute acknowledgement addressee can be given as a master and sub customer pair or
    ''' through the name, address and contact fields that follow. TributeAcknowledgementCustomer
    ''' exposes the customer object read-only.
    ''' </summary>
    Property TributeAcknowledgementMasterCustomerId() As String
    Property TributeAcknowledgementSubCustomerId() As Integer
    Property TributeAcknowledgementDate() As Date
    Property TributeAcknowledgementToFirstName() As String
    Property TributeAcknowledgementToLastName() As String
    Property TributeAcknowledgementToEmailAddress() As String
    Property TributeAcknowledgementToCompanyName() As String
    Property TributeAcknowledgementToAddress1() As String
    Property TributeAcknowledgementToAddress2() As String
    Property TributeAcknowledgementToCity() As String
    Property TributeAcknowledgementToState() As String
    Property TributeAcknowledgementToPostalCode() As String
    Property TributeMessage() As String
    ''' <summary>
    ''' The country, prefix and letter id are ICode objects, while the other acknowledgement address
    ''' parts are Strings.
    ''' </summary>
    Property TributeAcknowledgementToCountryCode() As CALNENIX.API.Core.ICode
    Property TributeAcknowledgementToPrefix() As CALNENIX.API.Core.ICode
    Property TributeDonationContactAcknowledgementLetterId() As CALNENIX.API.Core.ICode
    Property CompanyMatchesGiftFlag() As Boolean
    Property CompanyMatchingGift() As String
    ReadOnly Property TributeAcknowledgementCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property MatchingGiftCompanyName() As String
    Property MatchingGiftEmployeeName() As String
    Property IsAddressValidated() As Boolean
    ''' <summary>
    ''' This method returns an IApplicationStandardLetter object rather than the ICode held in
    ''' TributeDonationContactAcknowledgementLetterId.
    ''' </summary>
    Function GetTributeDonationContactAcknowledgementLetter() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ''' <summary>
    ''' TributeTypeCodeString is a String member kept separate from the ICode TributeTypeCode.
    ''' </summary>
    Property TributeTypeCodeString() As String
  End Interface
End Namespace
