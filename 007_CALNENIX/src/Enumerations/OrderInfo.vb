Namespace Enumerations.OrderInfo
  ''' <summary>
  ''' How an order line is cancelled and what is refunded.
  ''' </summary>
  Public Enum RefundCancelMode
    None
    ByLine
    Cancel
    CancelAll
    CancelNoRefund
    CancelOnly
    CancelWithNoRefund
    CancelWithRefund
    CashRefund
    CheckRefund
    CreateAlwaysReverseManualRefundsWithoutFinancialAdjustments
    CreditRefund
    Delay
    NoRefund
    PartialRefund
    ProformaCancel
    RecognizeRevenue
    Refund
    ReverseServices
  End Enum

  ''' <summary>
  ''' Currency in which an order shows its amounts.
  ''' </summary>
  Public Enum CurrencyToDisplay
    Actual = 0
    Base = 1
    ReceiptCurrency = 2
    OrderCurrency = Actual
    Transaction = Actual
    BaseCurrency = Base
    BaseValue = Base
  End Enum

  ''' <summary>
  ''' Customer role on an order: bill-to, ship-to, detail ship-to, agency.
  ''' </summary>
  Public Enum OrderCustomer
    None = 0
    Bill = 1
    Ship = 2
    DetailShipTo = 3
    Agency = 4
    Master = 5
    Serviced = 6
    AgencyCustomer = Agency
    BillCustomer = Bill
    BillTo = Bill
    MasterShipTo = Ship
    OrderDetailShipCustomer = DetailShipTo
    ShipCustomer = Ship
    ShipTo = Ship
  End Enum

  ''' <summary>
  ''' Kind of order line being added; SetDetailKeys receives it as DetailLineTypeAdded.
  ''' </summary>
  Public Enum AddType
    Products = 0
    SubProducts = 1
    Component = 2
    Extension = 3
    ParentLine = Products
    MasterBilling = 5
    SubProduct = SubProducts
  End Enum

  ''' <summary>
  ''' Kind of line passed to OrderDetail.SetDetailKeys, numbered as AddType.
  ''' </summary>
  Public Enum DetailLineTypeAdded
    MasterProduct = 0
    SelectedProduct = 1
    IncludedProduct = 2
  End Enum

  ''' <summary>
  ''' How a base price and an invoice price are derived from each other. OrderDetail casts 0
  ''' (invoice from base) and 1 (base from invoice) to it.
  ''' </summary>
  Public Enum PriceCalculationRule
    NoRule
    BaseFromInvoice
    Divide
    InvoiceFromBase = 0
    Multiply = 4
  End Enum

  ''' <summary>
  ''' Where duplicated advertising insertions are placed.
  ''' </summary>
  Public Enum DuplicateInsertionOrderCreationOption
    AddToCurrentOrder
    NewOrderForAllInsertions
    NewOrderForEachInsertion
  End Enum

  ''' <summary>
  ''' Reason a coupon cannot be applied.
  ''' </summary>
  Public Enum InvalidCouponIssueType
    CouponAlreadyUsed
    CouponCodeInvalid
    CouponExpired
    CouponInactive
    CouponIsNotValidForNonMember
    CouponLimitForQuantityExceeds
    CouponOutOfTimeRange
    CouponValidForMembersOnly
    CustomerNotOwningCoupon
    EarnedCustomerSpecificCouponCannotBeApplied
    InvalidCouponRuleType
    InvalidCouponType
    InvalidParentProductEntered
    InvalidProductCodeEntered
    InvalidSubSystem
  End Enum

  ''' <summary>
  ''' Reason an order line cannot be deleted.
  ''' </summary>
  Public Enum InvalidDeleteIssue
    NoIssue
    AlreadyCancelled
    AlreadyInvoiced
    AlreadyPaid
    CAC_Line
    CACLinkedNA
    CancelledOrderProducts
    DefaultIssue
    ExistingTransactions
    FinancialTransactionExist
    FixedPackageLine
    FixedPkgComponentOLI
    ForceShipped
    InvalidFinancialTransaction
    PaymentExists
    ProductAlreadyShipped
  End Enum

  ''' <summary>
  ''' Reason a product cannot be ordered: the reasons InvalidProductForOrderIssue words, and the
  ''' names the order lines raise them by.
  ''' </summary>
  Public Enum InvalidProductIssueType
    AllBoothsBooked
    ContractIsRequired
    DiscontinuedOutOfStockProduct
    DiscontinuedProduct
    EnforceBoothBoolean
    IncompleteSetup
    InvalidComponentProduct
    InValidForCustomersProduct
    InValidMediaProduct
    InvalidProduct
    MemberOnlyProduct
    NotActiveProduct
    NotActiveStatusProduct
    NotAllowedForOrderProduct
    NotSameAsLockedCurrency
    NotValidatedProduct
    ParentProductCannotOrder
    ProductNotAvailable
    RateCodeNotCompatible
    ReceiptAlreadyRecordedCurrencyNotMatch
    RestrictedSaleQuantityReached
    RevenueDistributionNotAvailable
    SubproductOnlyProduct
    AdvertisingContractRequired = ContractIsRequired
    CertificationNotDefined = IncompleteSetup
    ComponentNotAllowed = InvalidComponentProduct
    ComponentNotAvailable = InvalidProduct
    InvalidAdvertisingMedia = InValidMediaProduct
    InventoryNotAvailable = DiscontinuedOutOfStockProduct
    MissingData = InvalidProduct
    NoBoothAvailable = AllBoothsBooked
    NoBoothsDefined = EnforceBoothBoolean
    NoDefaultRate = RateCodeNotCompatible
    NotAvailableToOrders = NotAllowedForOrderProduct
    NotMasterProduct = SubproductOnlyProduct
    OrderCurrencyLocked = NotSameAsLockedCurrency
    PaymentReceivedCurrencyLocked = ReceiptAlreadyRecordedCurrencyNotMatch
    ProductCancelled = NotActiveStatusProduct
    ProductDiscontinued = DiscontinuedProduct
    ProductNoRevenueDistributionAssigned = RevenueDistributionNotAvailable
    ProductNotActive = NotActiveStatusProduct
    ProductNotAvailableOnOrderDate = ProductNotAvailable
    ProductNotFound = InvalidProduct
    ProductNotValid = NotValidatedProduct
  End Enum

  ''' <summary>
  ''' Reason the quantity of an order line cannot be changed.
  ''' </summary>
  Public Enum InvalidQuantityChangeIssue
    ActiveInventoryOrder
    AlreadyInvoiced
    AlreadyShipped
    AssociateMembers
    Cancelled
    CapacityAlreadyFilled
    EmailCancelled
    GeneralQuantityChangeNotValid
    IncrezedQuantity
    InvoiceHold
    MoreCapacityOnWaitListOnly
    PackingSlipProcess
    PaymentReceived
    PreShipped
    PreventQuantityChange_DueToAdvertisingRestrictedSaleExceeded
    PreventQuantityChange_DueToCACMembershipExistance
    PreventQuantityChange_ForCancelledDetails
    PreventQuantityChange_ForPaidDetails
    PreventQuantityChange_ForTermPackages
    PreventQuantityChange_ForWaitlistedAttendee
    PreventQuantityChange_INVDetailAllocated
    PreventQuantityChange_INVDetailCloseOutProcessed
    PreventQuantityChange_INVDetailPicked
    PreventQuantityChange_INVDetailSaved
    PreventQuantityChange_MeetingCapacityFilled
    PreventQuantityChange_WhenCrmthInvOrMtgProductPresent
    PreventQuantityChange_WhenLineIsFundraisingProgram
    PreventQuantityChange_WhenSubordinateFulfillmentDetailsPresent
    ProductOnlyLine
    QuantityAvailableLessThanRequested
    Returned
    SomeComponentsAlreadyShipped
  End Enum

  ''' <summary>
  ''' Capacity problem found when registering for a meeting.
  ''' </summary>
  Public Enum MeetingRegistrationIssueType
    CapacityFilled
    CapacityFilledPerforma
    CapacityWillBeExceeded
    IsWaitlisted
    MaximumLimitWillBeExceeded
    MaxRegistrationsReached
    MaxTicketsPossible
    MeetingCapacityFilled
    QuantityOverflow
    RegistrationsWillEqualCapacity
    SeatsNotAvailable
    ShouldWaitlisted
    WaitListing
  End Enum

  ''' <summary>
  ''' States of an order on BusinessObjectState's scale, so they compare with its ObjectState: as
  ''' read (Original), a cart being filled (ActiveCart), edited after a snapshot (Preserved).
  ''' </summary>
  Public Enum OrderObjectState
    Original = BusinessObjectState.Unchanged
    ActiveCart = BusinessObjectState.Added
    Preserved = BusinessObjectState.Modified
  End Enum

End Namespace
