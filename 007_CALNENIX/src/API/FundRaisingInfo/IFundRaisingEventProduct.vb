' Describes one product sold for a fund-raising event, linked to an event detail and a product
' map. It carries pricing, tax flags, fair market value, display type, a maximum quantity and an
' online purchase flag. Read-only audit fields and the product's component list come with it.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProduct classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventProductId() As Long
    Property FundRaisingEventDetailId() As Long
    Property FundRaisingEventProductMapId() As Long
    Property ProductId() As Long
    Property LongDescription() As String
    Property ComponentOnlyFlag() As Boolean
    Property TaxableFlag() As Boolean
    Property SpecialTaxableFlag() As Boolean
    ''' <summary>
    ''' The event product type and the display type each come as an ICode and as a String, and
    ''' nothing here ties either pair together.
    ''' </summary>
    Property EventProductTypeCode() As CALNENIX.API.Core.ICode
    Property EventProductTypeCodeString() As String
    Property FixedPriceFlag() As Boolean
    ''' <summary>
    ''' The amounts are Decimal, which avoids binary floating-point rounding on currency values.
    ''' </summary>
    Property DefaultPriceAmount() As Decimal
    Property FairMarketValueAmount() As Decimal
    Property ProductName() As String
    Property DisplayTypeCode() As CALNENIX.API.Core.ICode
    Property DisplayTypeCodeString() As String
    Property MaxQuantity() As Long
    Property CanPurchaseOnlineFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property EventProductMapInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
    ''' <summary>
    ''' ProductComponents and FundRaisingEventProductComponents return the same interface type, but
    ''' the contract does not say whether they return the same list.
    ''' </summary>
    ReadOnly Property ProductComponents() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents
    ''' <summary>
    ''' ProductComponentsString gives the components as text, and its format is set by the
    ''' implementation.
    ''' </summary>
    ReadOnly Property ProductComponentsString() As String
    ReadOnly Property FundRaisingEventProductComponents() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents
  End Interface
End Namespace
