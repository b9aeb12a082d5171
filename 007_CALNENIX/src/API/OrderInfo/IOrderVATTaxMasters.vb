' Typed collection contract for IOrderVATTaxMaster records, with typed Add, AddNew, CreateNew and
' Remove members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderVATTaxMasters classes implement.
  ''' </summary>
  Public Interface IOrderVATTaxMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item, so indexing through this interface yields
    ''' IOrderVATTaxMaster.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderVATTaxMaster
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderVATTaxMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderVATTaxMaster
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderVATTaxMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderVATTaxMaster)
  End Interface
End Namespace
