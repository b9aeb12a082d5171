' Typed collection contract for IOrderDetailSalesRep. Its Int32 and Int64 spellings are the same
' types as the Integer and Long used elsewhere.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailSalesReps classes implement.
  ''' </summary>
  Public Interface IOrderDetailSalesReps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.OrderInfo.IOrderDetailSalesRep
    ''' <summary>
    ''' Fill is keyed only by OrderDetailSalesRepId, an Int64 that matches the Long property on each
    ''' item.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderDetailSalesRepId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailSalesRep) As Int32
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailSalesRep
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailSalesRep
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailSalesRep)
  End Interface
End Namespace
