' Defines one space credit transaction for a customer within an organization and unit. It names an
' order line and show code, a linked order line and show code, an ICode action, a Decimal amount,
' a transaction date, an AR flag and comments, plus read-only audit fields and the linked order
' detail.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionSpaceCredit classes implement.
  ''' </summary>
  Public Interface IExhibitionSpaceCredit
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ExhibitionSpaceCreditId() As long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ShowCode() As String
    ''' <summary>
    ''' The linked order line is given by number, line and show code, and the read-only
    ''' LinkedOrderDetail returns it as an IOrderDetail.
    ''' </summary>
    Property LinkedOrderNumber() As String
    Property LinkedOrderLineNumber() As Integer
    Property LinkedShowCode() As String
    ''' <summary>
    ''' ActionCode is exposed only as an ICode, with no String twin.
    ''' </summary>
    Property ActionCode() As CALNENIX.API.Core.ICode
    Property CreditAmount() As decimal
    Property TransactionDate() As Date
    Property ARTransactionFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As long
    Property Comments() As String
    ReadOnly Property LinkedOrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
  End Interface
End Namespace
