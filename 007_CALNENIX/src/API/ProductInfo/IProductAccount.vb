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
    Property ARAccountCompanyNumber() As String
    Property ARAccountString() As String
    Property AgencyDeferredDiscAccountString() As String
    Property AgencyDiscAccount() As CALNENIX.API.Core.ICode
    Property AgencyDiscAccountString() As String
    Property CancellationAccountString() As String
    Property DeferredDiscountAccountString() As String
    Property DiscountAccount() As CALNENIX.API.Core.ICode
    Property DiscountAccountString() As String
    Property EffectiveBeginDate() As Date
    Property ForceVatFlag() As Boolean
    Property FundRaisingAssetAccountString() As String
    Property InKindExpenseAccountString() As String
    Property PayPriority() As Integer
    Property PplAccountString() As String
    ReadOnly Property RevenueDistributions() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    Property RevenueRecogMethodCodeString() As String
    Property TaxCategoryCodeString() As String
    Property TaxableFlag() As Boolean
    Property VATCategoryCodeString() As String
    Property VatCountryString() As String
    Property WriteOffAccountString() As String
  End Interface
End Namespace
