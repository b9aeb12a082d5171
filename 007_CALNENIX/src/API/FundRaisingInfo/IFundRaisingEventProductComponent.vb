' Describes one component of an event product: its name, a type code as ICode and as String, a
' quantity and a unit fair market value. It has read-only audit fields and a link back to the
' owning product.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProductComponent classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProductComponent
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventProductComponentId() As Long
    Property FundRaisingEventProductId() As Long
    Property ComponentName() As String
    Property ComponentTypeCode() As CALNENIX.API.Core.ICode
    Property ComponentTypeCodeString() As String
    Property Quantity() As Long
    Property UnitFairMarketValueAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The product link is read-only, while FundRaisingEventProductId is the settable key.
    ''' </summary>
    ReadOnly Property FundRaisingEventProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
  End Interface
End Namespace
