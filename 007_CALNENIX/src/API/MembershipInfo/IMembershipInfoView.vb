' Declares a read-only view of one membership order line. It combines the ship-to customer, order,
' renewal cycle, invoice, group, level, fulfilment, pricing and product fields in one object.
' Every property except CurrencyCode lacks a setter. IMembershipInfoViewList fills a set of these
' by order number and line number.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipInfoView classes implement.
  ''' </summary>
  Public Interface IMembershipInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The customer is identified by a String master id plus an Integer sub id. The subgroup
    ''' customer fields further down use the same pairing.
    ''' </summary>
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' Decimal, not Integer. It matches the OrderLineNumber argument of
    ''' IMembershipInfoViewList.Fill.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property OrderDate() As Date
    ReadOnly Property Batch() As String
    ''' <summary>
    ''' The dates run from the first start, through the current cycle's begin, end and grace dates,
    ''' to three renewal dates. The invoice and due dates follow.
    ''' </summary>
    ReadOnly Property InitialBeginDate() As Date
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property GraceDate() As Date
    ReadOnly Property RenewalDateThisOrder() As Date
    ReadOnly Property RenewalDateNextOrder() As Date
    ReadOnly Property RenewalDate() As Date
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property DueDate() As Date
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' These flags are typed String, unlike the Boolean PackageFlag and MasterProductFlag below, so
    ''' callers compare text rather than test a Boolean.
    ''' </summary>
    ReadOnly Property PrimaryMemberGroupFlag() As String
    ''' <summary>
    ''' MemberGroup and RecordTypeCode are exposed only as ICode, with no String twins in this view.
    ''' </summary>
    ReadOnly Property MemberGroup() As CALNENIX.API.Core.ICode
    ReadOnly Property MembershipGroupDescription() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property RecordTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PrimaryLevel1Flag() As String
    ReadOnly Property ActiveLevel1Flag() As String
    ''' <summary>
    ''' Level1 carries its own description. Level2 and Level3 are bare strings.
    ''' </summary>
    ReadOnly Property Level1() As String
    ReadOnly Property Level1Description() As String
    ReadOnly Property Level2() As String
    ReadOnly Property Level3() As String
    ReadOnly Property SubgroupMasterCustomer() As String
    ReadOnly Property SubgroupSubCustomer() As Integer
    ''' <summary>
    ''' Each line status attribute pairs an ICode with its date where the view supplies one.
    ''' FulfillStatusCode pairs with FulfillDate and LineStatusCode with LineStatusDate.
    ''' </summary>
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillDate() As Date
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusDate() As Date
    ReadOnly Property LineStatusReasonCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Points to an earlier order line as a String order number plus a Decimal line number, in the
    ''' same form as OrderNumber and OrderLineNumber.
    ''' </summary>
    ReadOnly Property OriginalOrderNumber() As String
    ReadOnly Property OriginalOrderLineNumber() As Decimal
    ReadOnly Property PackageFlag() As Boolean
    ''' <summary>
    ''' A Long product id, the same type as ProductId below.
    ''' </summary>
    ReadOnly Property PackageProductId() As Long
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' PricingCurrencyCode is read-only. The separate CurrencyCode at the end of the interface is
    ''' settable.
    ''' </summary>
    ReadOnly Property PricingCurrencyCode() As String
    ReadOnly Property PriceBeginDate() As Date
    ReadOnly Property MarketCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ListCode() As CALNENIX.API.Core.ICode
    ReadOnly Property KeyCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' A product is named here both by the ParentProduct and ProductCode strings and by the numeric
    ''' ProductId.
    ''' </summary>
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductShortName() As String
    ReadOnly Property ProductLongName() As String
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PricingMethodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' A Decimal in this view. IMembershipProductView exposes PackageDiscountPercent as a String.
    ''' </summary>
    ReadOnly Property PackageDiscountPercent() As Decimal
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusDate() As Date
    ''' <summary>
    ''' The only member of the view with a setter.
    ''' </summary>
    Property CurrencyCode() As String
  End Interface
End Namespace
