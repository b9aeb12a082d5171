' Declares the typed collection of order membership associates, with typed item, add, create and
' remove members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipAssociates classes implement.
  ''' </summary>
  Public Interface IOrderMembershipAssociates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipAssociate
    ''' <summary>
    ''' Fill takes the four values that identify an associate's order line and customer: order
    ''' number, line number, master id and sub id.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMembershipAssociate) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMembershipAssociate
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMembershipAssociate
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMembershipAssociate)
  End Interface
End Namespace
