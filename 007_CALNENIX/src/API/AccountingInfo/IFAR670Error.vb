' Contract for an error record keyed by order, Decimal order line and reporting job. It carries
' the product, subsystem, organization, invoice, and bill and ship customer fields, plus an
' ErrorNumber and read-only audit fields.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670Error classes implement.
  ''' </summary>
  Public Interface IFAR670Error
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ReportingJobId() As Long
    Property ProductId() As Long
    Property Subsystem() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property InvoiceNumber() As String
    Property InvoiceDate() As Date
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    ''' <summary>
    ''' ErrorNumber is a String, not a numeric type.
    ''' </summary>
    Property ErrorNumber() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
