' Typed collection contract over IOrderDetAdvertisingProductService records, returned by
' IOrderDetail.DetAdvertisingProductServices.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetAdvertisingProductServices classes implement.
  ''' </summary>
  Public Interface IOrderDetAdvertisingProductServices
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService
    ''' <summary>
    ''' Add returns Int32, the same type as the Integer the sibling collections return.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService) As Int32
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService)
  End Interface
End Namespace
