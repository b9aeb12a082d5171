' Contract for one sales rep customer record in an order. It carries a Long id alongside
' organization, unit, master and sub customer ids, exposes its class, status and subsystem codes
' as ICode objects, and links to detail sales reps and the customer record.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesRepCustomer classes implement.
  ''' </summary>
  Public Interface IOrderSalesRepCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderSalesRepCustomerId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SalesRepClassCode() As CALNENIX.API.Core.ICode
    Property SalesRepStatusCode() As CALNENIX.API.Core.ICode
    Property SalesRepStatusDate() As Date
    ''' <summary>
    ''' The audit fields and ConcurrencyId have getters only, so callers cannot set them through
    ''' this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property DetailSalesReps() As CALNENIX.API.OrderInfo.IOrderDetailSalesReps
    ReadOnly Property SalesRepCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property Subsystem() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
