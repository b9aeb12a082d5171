' Declares a business object for one error row. It holds order, product, organization, invoice and
' customer fields, an error number kept as a String, and a reporting job id.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the TmpFAR670Error classes implement.
  ''' </summary>
  Public Interface ITmpFAR670Error
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Overloads lets this ContainerType sit beside any same-named base member; it returns a
    ''' System.Type rather than a value.
    ''' </summary>
    Overloads ReadOnly Property ContainerType() As Type
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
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
    Property ErrorNumber() As String
    Property ReportingJobId() As String
  End Interface
End Namespace
