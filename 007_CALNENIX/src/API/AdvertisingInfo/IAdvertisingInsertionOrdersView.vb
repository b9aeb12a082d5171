' Presents one order line of advertising insertions as a flat, read-only row. It combines order
' and line numbers, status codes, contract and rate-card year, bill/ship/agency keys, invoice data
' and name variants.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingInsertionOrdersView classes implement.
  ''' </summary>
  Public Interface IAdvertisingInsertionOrdersView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Every member is get-only, so rows of this type cannot be edited through this interface.
    ''' </summary>
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderDate() As DateTime
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' Order status and line status are each exposed as an ICode plus a String copy.
    ''' </summary>
    ReadOnly Property OrderStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderStatusCodeString() As String
    ReadOnly Property AdvertisingContractId() As Long
    ReadOnly Property AdvertisingRateCardYearCode() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property AdvertisingAgencyMasterCustomerId() As String
    ReadOnly Property AdvertisingAgencySubCustomerId() As Integer
    ''' <summary>
    ''' The line number is a Decimal, while the order number is a String.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As DateTime
    ReadOnly Property AdvertisingMedia() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusCodeString() As String
    ''' <summary>
    ''' The bill-to, ship-to and agency parties each get three name forms: label, last-first and
    ''' search.
    ''' </summary>
    ReadOnly Property BilltoLabelName() As String
    ReadOnly Property BilltoLastFirstName() As String
    ReadOnly Property BilltoSearchName() As String
    ReadOnly Property ShiptoLabelName() As String
    ReadOnly Property ShiptoLastFirstName() As String
    ReadOnly Property ShiptoSearchName() As String
    ReadOnly Property AgencyLabelName() As String
    ReadOnly Property AgencyLastFirstName() As String
    ReadOnly Property AgencySearchName() As String
  End Interface
End Namespace
