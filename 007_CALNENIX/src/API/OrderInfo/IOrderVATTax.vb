' Contract for one VAT rate row. It holds a VATPct by VAT category, country and company number
' with effective begin and end dates, a liability account and read-only audit fields, and exposes
' its codes both as ICode and as String.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderVATTax classes implement.
  ''' </summary>
  Public Interface IOrderVATTax
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderVATTaxId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property VATCategoryCode() As CALNENIX.API.Core.ICode
    Property VATCategoryCodeString() As String
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property CompanyNumberString() As String
    ''' <summary>
    ''' DateTime is the same type as the Date used by the other contracts.
    ''' </summary>
    Property EffectiveBeginDate() As DateTime
    Property EffectiveEndDate() As DateTime
    Property VATPct() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property LiabilityAccount() As String
    ReadOnly Property LiabilityAccountDescription() As String
    ''' <summary>
    ''' LatestOrderDate and LiabilityAccountDescription have getters only.
    ''' </summary>
    ReadOnly Property LatestOrderDate() As DateTime
  End Interface
End Namespace
