' Typed collection contract for IOrderDetail lines. It adds a Fill by order number and Integer
' line number, and a CopyCCorDDInfoOnOrderLines operation that reports its outcome as a Boolean.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetails classes implement.
  ''' </summary>
  Public Interface IOrderDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetail
    Overloads Sub Remove(ByVal item As CALNENIX.API.OrderInfo.IOrderDetail)
    ''' <summary>
    ''' The method takes only the source line number; no target lines are named in the signature.
    ''' </summary>
    Function CopyCCorDDInfoOnOrderLines(ByVal SourceOrderLineNumber As Integer) As Boolean
  End Interface
End Namespace
