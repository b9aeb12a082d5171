' Declares a typed collection of membership entries: a default indexer, typed Add, AddNew,
' CreateNew and Remove, and a Fill keyed by an order line.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerMembershipInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerMembershipInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView)
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView
    Overloads Function Add(Item As CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView) As Integer
    ''' <summary>
    ''' Fill takes an order number with a Decimal line number, the same pair the view exposes,
    ''' rather than a customer key pair.
    ''' </summary>
    Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)
  End Interface
End Namespace
