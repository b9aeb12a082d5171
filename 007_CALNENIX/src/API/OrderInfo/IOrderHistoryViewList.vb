' Typed list of IOrderHistoryView rows. It is loaded through Fill and indexed through a typed
' Item.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderHistoryViewList classes implement.
  ''' </summary>
  Public Interface IOrderHistoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderHistoryView
    ''' <summary>
    ''' Fill's arguments have the same types as the matching view properties: String order number
    ''' and record type, and Decimal line number and open balance.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal RecordType As String, ByVal OrderLineNumber As Decimal, ByVal OpenBalance As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderHistoryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderHistoryView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderHistoryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderHistoryView)
  End Interface
End Namespace
