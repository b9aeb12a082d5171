' Declares one customer's membership in a purchasing group. It holds organization keys, the
' customer, effective begin and end dates, a read-only active flag, audit fields, and lookups of
' the group and the customer.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPurchasingGroupDetail classes implement.
  ''' </summary>
  Public Interface IOrderPurchasingGroupDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ContainerType returns a System Type, and Overloads keeps any inherited ContainerType with
    ''' another signature visible.
    ''' </summary>
    Overloads ReadOnly Property ContainerType() As Type
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderPurchasingGroup() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    Property PurchasingGroup() As String
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    ReadOnly Property LastFirstName() As String
  End Interface
End Namespace
