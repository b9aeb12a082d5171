' Typed collection contract for IOrderDetailECDInfo items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailECDInfoList classes implement.
  ''' </summary>
  Public Interface IOrderDetailECDInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailECDInfo
    ''' <summary>
    ''' Fill's parameters match the item's key properties in name and type: String OrderNumber,
    ''' Decimal OrderLineNumber and Long FileId. The line number is Decimal here, where the badge
    ''' collection's Fill takes an Integer.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal FileId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailECDInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailECDInfo
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailECDInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
  End Interface
End Namespace
