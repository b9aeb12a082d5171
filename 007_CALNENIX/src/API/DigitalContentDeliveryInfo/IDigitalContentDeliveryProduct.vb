' Describes a product's digital-delivery entry, with a Long ProductId, an ISBN string, a preorder
' date and audit fields.
Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliveryProduct classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliveryProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property ISBN() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PreorderAvailableDate() As Date
  End Interface
End Namespace
