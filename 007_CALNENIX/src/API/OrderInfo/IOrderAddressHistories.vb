' Typed collection contract over IOrderAddressHistory records, adding a Fill keyed by a single
' Long id to the base collection's members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAddressHistories classes implement.
  ''' </summary>
  Public Interface IOrderAddressHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderAddressHistory
    ''' <summary>
    ''' Fill takes one OrderAddressHistoryId. Overloads lets it stand beside any Fill inherited from
    ''' IBusinessObjectCollection.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderAddressHistoryId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderAddressHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderAddressHistory
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderAddressHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderAddressHistory)
  End Interface
End Namespace
