' Contract for one detail line under an IFar610Master, holding order, ship customer, invoice and
' due dates, product and PO data, and a base balance.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the Far610Detail classes implement.
  ''' </summary>
  Public Interface IFar610Detail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Far610MasterId is the field shared with IFar610Master.
    ''' </summary>
    Property Far610MasterId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property InvoiceNumber() As String
    Property InvoiceDate() As Date
    Property DueDate() As Date
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    Property Description() As String
    Property PONumber() As String
    Property BaseBalanceAmount() As Decimal
  End Interface
End Namespace
