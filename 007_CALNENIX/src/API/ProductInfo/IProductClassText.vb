' Describes the order-confirmation text for a subsystem and product class pair, each given both as
' an ICode and as a String.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductClassText classes implement.
  ''' </summary>
  Public Interface IProductClassText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property ProductClassCode() As CALNENIX.API.Core.ICode
    Property ProductClassCodeString() As String
    Property OrderConfirmationText() As String
    ''' <summary>
    ''' AddedBy, AddedOn and ConcurrencyId are settable here, unlike in most sibling interfaces,
    ''' while ChangedBy and ChangedOn stay read-only.
    ''' </summary>
    Property AddedBy() As String
    Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    Property ConcurrencyId() As Long
  End Interface
End Namespace
