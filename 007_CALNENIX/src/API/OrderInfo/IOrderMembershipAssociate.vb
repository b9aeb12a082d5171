' Declares one associate record attached to an order line and a customer. It carries class and
' status codes, a status date, read-only added and changed fields with a concurrency id, and
' lookups of the customer and the order detail.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipAssociate classes implement.
  ''' </summary>
  Public Interface IOrderMembershipAssociate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property AssociateClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AssociateName() As String
    ReadOnly Property AssociateJobTitle() As String
    Property AssociateStatusCode() As CALNENIX.API.Core.ICode
    Property AssociateStatusDate() As Date
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ''' <summary>
    ''' The String forms of the class and status codes are settable alongside the ICode properties
    ''' AssociateClassCode and AssociateStatusCode.
    ''' </summary>
    Property AssociateClassCodeString() As String
    Property AssociateStatusCodeString() As String
  End Interface
End Namespace
