' Typed collection contract for IOrderReceiptInfoView items, layered on the base business object
' collection. Its Add, AddNew and Remove overloads sit beside the base members of those names and
' take or return IOrderReceiptInfoView.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderReceiptInfoViewList classes implement.
  ''' </summary>
  Public Interface IOrderReceiptInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderReceiptInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderReceiptInfoView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderReceiptInfoView
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderReceiptInfoView)
  End Interface
End Namespace
