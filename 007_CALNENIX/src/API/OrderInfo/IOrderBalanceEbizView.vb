' Read-only balance summary contract holding a bill-to customer (String master id, Integer sub
' id), a currency as both ICode and String, one Decimal base balance, and the organization and
' unit.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBalanceEbizView classes implement.
  ''' </summary>
  Public Interface IOrderBalanceEbizView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CurrencyCodeString() As String
    ReadOnly Property BaseBalanceAmount() As Decimal
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
  End Interface
End Namespace
