' Read-only contract for one summary row of an order line's distribution: company number, account,
' description and a Decimal amount, keyed by OrderNumber and OrderLineNumber.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailDistributionSummaryView classes implement.
  ''' </summary>
  Public Interface IOrderDetailDistributionSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property CompanyNumber() As String
    ReadOnly Property Account() As String
    ReadOnly Property Description() As String
    ReadOnly Property Amount() As Decimal
  End Interface
End Namespace
