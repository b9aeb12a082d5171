' Contract for one commission assignment on an order line. It identifies who earns the commission
' through commission customer ids and sales-force rep, territory and team fields, how the split is
' set, and which of ship customer, bill customer or product it was assigned from. Its individual
' commission entries come through a read-only IOrderDetailCommissionDetails collection, and it
' reaches the order line, advertising line, customer and rep records through read-only properties.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommission classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommission
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderDetailCommissionId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ProductContractId() As Long
    Property CommissionTypeCode() As CALNENIX.API.Core.ICode
    Property SalesForceAutomationSalesRepSubsystemId() As Long
    Property SalesForceAutomationSalesTerritorySalesRepId() As Long
    Property CommissionCustomerMasterCustomerId() As String
    Property CommissionCustomerSubCustomerId() As Integer
    Property SalesRepSalesTerritory() As String
    Property SalesRepSalesTeam() As String
    Property AssignedToShipCustomerFlag() As Boolean
    Property AssignedToBillCustomerFlag() As Boolean
    Property AssignedToProductFlag() As Boolean
    ''' <summary>
    ''' CommissionSplitPercent is a Decimal with no range enforced by this contract, and
    ''' CommissionSplitCalcCode is exposed only as an ICode, with no String twin here.
    ''' </summary>
    Property CommissionSplitPercent() As Decimal
    Property CommissionSplitCalcCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SalesForceAutomationSalesRepId() As Long
    ReadOnly Property CommissionCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' The items in this collection carry an OrderDetailCommissionId of the same Long type as this
    ''' interface's id.
    ''' </summary>
    ReadOnly Property CommissionDetails() As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetails
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property OrderAdvertisingDetailInfo() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail
    ReadOnly Property SalesRepCustomerInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
    ReadOnly Property SalesTerritorySalesRepCustomerInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep
  End Interface
End Namespace
