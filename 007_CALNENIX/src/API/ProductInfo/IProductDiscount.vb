' Describes one product discount rule. Its scope can include product, rate, product class, member
' product, customer, market, purchasing group, order method, quantity range and date range. The
' discount itself is held as DiscountPercentage and FlatDiscountAmount, with FlatAmountFlag beside
' them. Read-only members expose the details, the discount customer, the member product, related
' orders and validity checks.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscount classes implement.
  ''' </summary>
  Public Interface IProductDiscount
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductDiscountId is a String, while detail rows carry a Long ProductDiscountDetailId.
    ''' </summary>
    Property ProductDiscountId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property ProductOrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property ProductClassCode() As CALNENIX.API.Core.ICode
    Property ProductClassCodeString() As String
    Property MemberParentProduct() As String
    Property MemberProductCode() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrderMethodCode() As CALNENIX.API.Core.ICode
    Property OrderMethodCodeString() As String
    ''' <summary>
    ''' QuantityFrom and QuantityTo are Long here, while CreateManualDiscount on IProductDiscounts
    ''' takes them as Integer with -1 defaults.
    ''' </summary>
    Property QuantityFrom() As Long
    Property QuantityTo() As Long
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    ''' <summary>
    ''' This is a Decimal, whereas CreateAutomaticDiscount and CreateManualDiscount pass the
    ''' percentage as a Double.
    ''' </summary>
    Property DiscountPercentage() As Decimal
    Property ManualFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.ProductInfo.IProductDiscountDetails
    Property OrderLevelFlag() As Boolean
    Property FlatAmountFlag() As Boolean
    Property FlatDiscountAmount() As Decimal
    Property ManualOverrideFlag() As Boolean
    ReadOnly Property DiscountCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property IsSubsystemValid() As Boolean
    ''' <summary>
    ''' MemberOrganizationUnitId is an ICode with a String twin, unlike OrganizationUnitId and
    ''' ProductOrganizationUnitId, which are plain Strings.
    ''' </summary>
    Property MemberOrganizationUnitId() As CALNENIX.API.Core.ICode
    Property MemberOrganizationUnitIdString() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    ReadOnly Property IsMemberProductValid() As Boolean
    Property MemberProductDescription() As String
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property MarketCode() As String
    Property DiscountCategoryCode() As CALNENIX.API.Core.ICode
    Property DiscountCategoryCodeString() As String
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerClassCodeString() As String
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCodeString() As String
    ReadOnly Property MemberProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property PurchasingGroup() As String
    Property PurchasingGroupBillShipCode() As CALNENIX.API.Core.ICode
    Property PurchasingGroupBillShipCodeString() As String
    Property QuantityDiscountDisplayForOnlineCustomersFlag() As Boolean
    ''' <summary>
    ''' This takes a ManualFlag argument that is separate from the ManualFlag property, so a caller
    ''' may pass a value different from the property's.
    ''' </summary>
    Sub SetReadOnlyPropertiesForManualDiscount(ByVal ManualFlag As Boolean)
  End Interface
End Namespace
