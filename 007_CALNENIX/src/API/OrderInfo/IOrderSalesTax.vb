' Contract for one sales tax rate row. It holds a TaxPct by tax category and tax level, narrowed
' by country, state, county, city and a postal range, with effective begin and end dates and a
' liability account. Most codes appear twice: once as an ICode object and once as a property with
' the String suffix.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesTax classes implement.
  ''' </summary>
  Public Interface IOrderSalesTax
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, which the Fill overload on IOrderSalesTaxes takes for this
    ''' id.
    ''' </summary>
    Property OrderSalesTaxId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CalcMethodCode() As CALNENIX.API.Core.ICode
    Property CalcMethodCodeString() As String
    Property TaxCategoryCode() As CALNENIX.API.Core.ICode
    Property TaxCategoryCodeString() As String
    Property TaxLevelCode() As CALNENIX.API.Core.ICode
    Property TaxLevelCodeString() As String
    Property County() As String
    Property City() As String
    ''' <summary>
    ''' The postal bounds are Strings, so values with letters or leading zeros keep their form.
    ''' </summary>
    Property PostalLow() As String
    Property PostalHigh() As String
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property TaxPct() As Decimal
    Property PosFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property ShippingTaxableFlag() As Boolean
    ReadOnly Property ARTransactionTaxes() As CALNENIX.API.AccountingInfo.IARTransactionTaxes
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property CompanyNumberString() As String
    Property StateCode() As CALNENIX.API.Core.ICode
    Property StateCodeString() As String
    Property LiabilityAccount() As String
    ReadOnly Property LiabilityAccountDescription() As String
    ReadOnly Property KeyValue() As String
    ''' <summary>
    ''' ResetAccount reports its outcome as a Boolean, while LiabilityAccountDescription and
    ''' KeyValue have getters only.
    ''' </summary>
    Function ResetAccount() As Boolean
  End Interface
End Namespace
