' Contract for a unit's sales-commission settings: Decimal default percents, several ICode rule
' and method codes, and Boolean behavior flags, plus read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitSalesCommission classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitSalesCommission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Both percent members are Decimal with no range declared here, so any limit lives in the
    ''' implementation.
    ''' </summary>
    Property DefaultCommissionPercent() As Decimal
    Property CommissionMethodCode() As CALNENIX.API.Core.ICode
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property DefaultAgencyCommissionPercent() As Decimal
    Property NetPriceSubtractsCouponAmountFlag() As Boolean
    ''' <summary>
    ''' Of the ICode members here, only DefaultCommissionPercentRuleCode has a String twin, declared
    ''' last. Subsystem and the other codes can be read and set only as ICode.
    ''' </summary>
    Property DefaultCommissionPercentRuleCode() As CALNENIX.API.Core.ICode
    Property OrderSalesRepAssignCode() As CALNENIX.API.Core.ICode
    Property CreateZeroPercentCommissionFlag() As Boolean
    Property AddOrderCreatorAsOrderSalesRepFlag() As Boolean
    Property SalesCommissionPaymentRuleCode() As CALNENIX.API.Core.ICode
    Property AgencyCommissionPaymentRuleCode() As CALNENIX.API.Core.ICode
    Property AutoAssignSalesRepFlag() As Boolean
    Property DefaultCommissionPercentRuleCodeString As String
  End Interface
End Namespace
