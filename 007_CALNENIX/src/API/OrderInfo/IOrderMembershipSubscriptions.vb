' Declares the typed collection of membership subscriptions, filled by order line, customer and
' sub-product, with a create member and a Boolean DeleteTransferedUnfulfilledSubscription call.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipSubscriptions classes implement.
  ''' </summary>
  Public Interface IOrderMembershipSubscriptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipSubscription
    ''' <summary>
    ''' Fill's five keys are order number, line number, master id, sub id and sub-product id.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal SubProductId As Long)
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMembershipSubscription
    Function DeleteTransferedUnfulfilledSubscription() As Boolean
  End Interface
End Namespace
