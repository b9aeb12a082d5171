' Contract for a premium offered under a fund-raising appeal: the product and quantity given, the
' qualifying amount, fair market value and rate settings. ProductInfo, RateCodeInfo and
' ProductShortName are read-only lookups, while rate structure and rate code can be set either as
' ICode or as String.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealPremium classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealPremium
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Appeal() As String
    Property ProductId() As Long
    Property Quantity() As Long
    Property QualifyingAmount() As Decimal
    Property AddToOrderFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property RateCodeInfo() As CALNENIX.API.ProductInfo.IProductRateCode
    ReadOnly Property ProductShortName() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateCode() As CALNENIX.API.Core.ICode
    Property FairMarketValue() As Decimal
    Property RateCodeString() As String
    Property RateStructureString() As String
  End Interface
End Namespace
