' Read-only row for a membership renewal order line: order keys, date, description, quantity, a
' balance amount, key and customer strings, pricing currency, and qualified rate structures in an
' untyped ArrayList.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalsView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property QualifiedRateStructures() As ArrayList
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property OrderDate() As Date
    ReadOnly Property Description() As String
    ReadOnly Property OrderQuantity() As Long
    ''' <summary>
    ''' BaseBalanceAmount is Decimal here, unlike the String balance members of
    ''' IWebOrderBalanceView.
    ''' </summary>
    ReadOnly Property BaseBalanceAmount() As Decimal
    ReadOnly Property Orderkey() As String
    ReadOnly Property Billcustomer() As String
    ReadOnly Property Shipcustomer() As String
    ReadOnly Property PricingCurrencyCode() As String
  End Interface
End Namespace
