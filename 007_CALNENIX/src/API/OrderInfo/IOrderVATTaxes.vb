' Typed collection contract for IOrderVATTax rows, with a shadowing indexer, a Fill by id and
' typed members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderVATTaxes classes implement.
  ''' </summary>
  Public Interface IOrderVATTaxes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderVATTax
    ''' <summary>
    ''' Fill takes a Long, matching the Long OrderVATTaxId of the items.
    ''' </summary>
    Overloads Sub Fill(OrderVATTaxId As Long)
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderVATTax) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderVATTax
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderVATTax
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderVATTax)
  End Interface
End Namespace
