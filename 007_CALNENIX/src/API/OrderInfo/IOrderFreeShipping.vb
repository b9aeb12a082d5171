' Contract for one free-shipping rule of an organization unit. It holds validity dates,
' members-only, market-code-only and coupon-only flags, and order total thresholds for all
' customers and for members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShipping classes implement.
  ''' </summary>
  Public Interface IOrderFreeShipping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FreeShippingId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    ''' <summary>
    ''' ActiveFlag is ReadOnly while ValidFromDate and ValidToDate are settable. Unlike most types
    ''' in this namespace, the audit fields and ConcurrencyId are settable here.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    Property ValidFromDate() As Date
    Property ValidToDate() As Date
    Property MembersOnlyFlag() As Boolean
    Property MarketCodeOnlyFlag() As Boolean
    Property CouponOnlyFlag() As Boolean
    Property OrderTotalAmount() As Decimal
    Property MembersOnlyOrderTotalAmount() As Decimal
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Long
    ReadOnly Property OrgUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
  End Interface
End Namespace
