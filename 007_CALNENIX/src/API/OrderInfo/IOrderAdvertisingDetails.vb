' Typed collection contract over IOrderAdvertisingDetail records, filled for one order line.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAdvertisingDetails classes implement.
  ''' </summary>
  Public Interface IOrderAdvertisingDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail
    ''' <summary>
    ''' Fill takes the order number and a Decimal line number. These parameters omit ByVal, which VB
    ''' still treats as by value.
    ''' </summary>
    Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail)
  End Interface
End Namespace
