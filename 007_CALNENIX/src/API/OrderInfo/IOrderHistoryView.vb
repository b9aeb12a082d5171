' Row shape for one order line in an order-history listing. It combines order, product, bill-to
' and ship-to customers, status, invoice and balance figures. Status values appear as raw String
' codes and descriptions, not as ICode objects.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderHistoryView classes implement.
  ''' </summary>
  Public Interface IOrderHistoryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' The line number is a Decimal here, while IOrderMaster methods take line numbers as Integer.
    ''' Values moved between the two need a conversion.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ActualTotalAmount() As Decimal
    ReadOnly Property OpenBalance() As Decimal
    ReadOnly Property BalLessDefinitionReceipt() As Decimal
    ReadOnly Property BillMasterCustomerId() As String
    ''' <summary>
    ''' Each customer is identified by a pair: a String master id and an Integer sub id.
    ''' </summary>
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property LineStatusDescription() As String
    ReadOnly Property FulfillStatusDescription() As String
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property FulfillStatusCode() As String
    ReadOnly Property LineStatusCode() As String
    ReadOnly Property OrderStatusCode() As String
    ''' <summary>
    ''' Most members here are read-only, but ProductId, CycleBeginDate, CustomerName,
    ''' ProductTypeCode and RecordType have setters. A caller can therefore change these on a
    ''' fetched row.
    ''' </summary>
    Property ProductId() As Long
    Property CycleBeginDate() As Date
    Property CustomerName() As String
    ReadOnly Property AdvContractID() As Long
    ReadOnly Property BillLabelName() As String
    ReadOnly Property RateStructure() As String
    ReadOnly Property RateCode() As String
    ReadOnly Property IsDonationFlag() As Boolean
    ReadOnly Property IssuesArchivedFlag() As Boolean
    Property ProductTypeCode() As String
    ReadOnly Property ProductTypeDescription() As String
    Property RecordType() As String
    ReadOnly Property EmployerName() As String
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property LineBalance() As Decimal
  End Interface
End Namespace
