Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDistributionSummaryView classes implement.
  ''' </summary>
  Public Interface IOrderDistributionSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As string
    ReadOnly Property CompanyNumber() As string
    ReadOnly Property Account() As string
    ReadOnly Property Description() As string
    ReadOnly Property Amount() As decimal
  End Interface
End Namespace
