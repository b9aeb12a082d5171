' Record contract for one address-history entry, linking a customer and customer address to an
' order line, with the address type and address use each exposed both as an ICode and as a String.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAddressHistory classes implement.
  ''' </summary>
  Public Interface IOrderAddressHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderAddressHistoryId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CustomerAddressId() As Long
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property AddressLabel() As String
    Property AddressUseCode() As CALNENIX.API.Core.ICode
    Property AddressUseCodeString() As String
    Property UseDate() As Date
    ''' <summary>
    ''' Only AddedBy, AddedOn and ConcurrencyId are read-only, and this interface has no ChangedBy
    ''' or ChangedOn pair.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
