' A typed collection of digital-delivery products with an indexer and element-typed Add, AddNew,
' CreateNew and Remove.
Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliveryProducts classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliveryProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
    ''' <summary>
    ''' Fill takes a Long ProductId, the same type as each item's ProductId.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
    Function CreateNew() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)
  End Interface
End Namespace
