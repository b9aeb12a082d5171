' Describes one dated set of ledger accounts for a product. It holds account references, revenue
' recognition, tax and VAT settings, pay priority and an effective date range, plus ReadOnly
' checks on the begin date and on existing orders. OnProductPropertyChange receives a property
' name as a plain String, so the compiler doesn't catch a misspelt name.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductAccount classes implement.
  ''' </summary>
  Public Interface IProductAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Subsystem() As String
    ReadOnly Property IsBeginDateValid() As Boolean
    ReadOnly Property IsOrderExistsForAccount() As Boolean
    Sub OnProductPropertyChange(PropertyName As String)
    ''' <summary>
    ''' Only ARAccount, AgencyDeferredDiscAccount, AgencyDiscAccount, DiscountAccount, PplAccount
    ''' and WriteOffAccount also have ICode forms, declared further down. The cancellation, deferred
    ''' discount, deferred shipping, fund-raising asset, in-kind expense, space credit and
    ''' trade-for-services accounts exist only as Strings.
    ''' </summary>
    Property ARAccountString() As String
    Property AgencyDeferredDiscAccountString() As String
    Property AgencyDiscAccountString() As String
    Property CancellationAccountString() As String
    Property DeferredDiscountAccountString() As String
    Property DeferredShippingAccountString() As String
    Property DiscountAccountString() As String
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property FundRaisingAssetAccountString() As String
    Property InKindExpenseAccountString() As String
    Property PplAccountString() As String
    Property RevenueRecogDate() As Date
    Property RevenueRecogMethodCode() As CALNENIX.API.Core.ICode
    Property RevenueRecogMethodCodeString() As String
    Property SpaceCreditAccountString() As String
    Property TaxableFlag() As Boolean
    Property TradeForServicesAccountString() As String
    Property ARAccountCompanyNumber() As String
    Property AgencyDiscAccount() As CALNENIX.API.Core.ICode
    Property DiscountAccount() As CALNENIX.API.Core.ICode
    Property ForceVatFlag() As Boolean
    Property PayPriority() As Integer
    ReadOnly Property RevenueDistributions() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    Property TaxCategoryCodeString() As String
    Property VATCategoryCodeString() As String
    Property VatCountryString() As String
    Property WriteOffAccountString() As String
    Property ARAccount() As CALNENIX.API.Core.ICode
    Property AgencyDeferredDiscAccount() As CALNENIX.API.Core.ICode
    Property PplAccount() As CALNENIX.API.Core.ICode
    Property WriteOffAccount() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
