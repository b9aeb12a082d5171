' Read-only contract for a row that pairs a customer's card reference with an order line using it.
' The row shows the order date, subsystem, description and line status, along with
' PaymentScheduledFlag, RenewalToCCFlag and NextPaymentDate.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCreditCardView classes implement.
  ''' </summary>
  Public Interface IOrderDetailCreditCardView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId is a String here, while other interfaces in this namespace type sub-customer
    ''' ids as Integer.
    ''' </summary>
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Integer
    ReadOnly Property Subsystem() As String
    ReadOnly Property OrderDate() As DateTime
    ReadOnly Property Description() As String
    ReadOnly Property LineStatusCode() As String
    ReadOnly Property LineStatus() As String
    ReadOnly Property PaymentScheduledFlag() As Boolean
    ReadOnly Property RenewalToCCFlag() As Boolean
    ReadOnly Property NextPaymentDate() As DateTime
  End Interface
End Namespace
